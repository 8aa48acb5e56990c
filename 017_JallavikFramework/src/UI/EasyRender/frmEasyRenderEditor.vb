' Runs an editor for EasyRender themes that a ThemeManager stores. The constructor takes the theme
' names from the manager, the Load handler turns them into entries in two "open" drop-downs, and
' clicking an entry loads that theme and adopts its renderer. A PropertyGrid (proRender) edits
' either the whole renderer or one of its sub-objects, chosen by the index of comViewItem. Each
' property change re-applies the renderer and repaints the preview bars. New, Save, INI
' import/export and BMP palette import/export all work on the shared cRender field, and each click
' handler shows the event manager's queued messages when its worker returns False.
Imports System.IO

Namespace Jallavik.Framework.UI.EasyRender
Public Class frmEasyRenderEditor

    ''' <summary>
    ''' Theme names from ThemeManager.GetThemeList, or an empty list in design mode or when the
    ''' manager is missing or disabled; a "-" entry becomes a separator in priAddMenuItem, and Nuovo
    ''' checks this list to reject duplicate names.
    ''' </summary>
    Private lsTemi As List(Of String)
    ''' <summary>
    ''' Renderer being edited; it is Nothing until a theme is created or loaded, and while it stays
    ''' Nothing priLoadProperties hides the grid and disables the Save As commands.
    ''' </summary>
    Private cRender As EasyRender = Nothing
    Private cThemeMan As ThemeManager
    Private sCurrentThemeCI As String
    Private flModi As Boolean = False

    ''' <summary>
    ''' The setter is Protected, so outside code supplies the manager only through the constructor.
    ''' </summary>
    Public Property ThemeMan() As ThemeManager
        Get
            Return cThemeMan
        End Get
        Protected Set(ByVal value As ThemeManager)
            cThemeMan = value
        End Set
    End Property

    Public Property CurrentThemeCI() As String
        Get
            Return sCurrentThemeCI
        End Get
        Set(ByVal value As String)
            sCurrentThemeCI = value
            ' The title becomes, for example, "Editor dei temi Jallavik - [Blu]".
            Me.Text = "Editor dei temi Jallavik - " & "[" & sCurrentThemeCI & "]"
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the toolbar Save button and the Save menu item enabled exactly while there
    ''' are unsaved changes.
    ''' </summary>
    Public Property isModi() As Boolean
        Get
            Return flModi
        End Get
        Set(ByVal value As Boolean)
            flModi = value
            buSave.Enabled = flModi
            mnuThemeSave.Enabled = buSave.Enabled
        End Set
    End Property

    Public Function Nuovo() As Boolean
        Return Nuovo(String.Empty)
    End Function

    ''' <summary>
    ''' Returns False without raising an event when the input box comes back empty. A name already
    ''' in lsTemi raises event 501 with that name. Otherwise the method adds the name to the list
    ''' and both drop-downs (enabled), creates a fresh EasyRender, applies it and marks the theme
    ''' modified, so the new theme exists only until it is saved.
    ''' </summary>
    Public Function Nuovo(ByVal sNomeTema As String) As Boolean
        Dim boRetVal As Boolean = False

        Dim sRetVal As String = frmGenericInputBox.ShowModal("Inserisci il nome per il nuovo tema", "Digita il nome da assegnare al nuovo tema:", "Nuovo tema", sNomeTema)
        If Not String.IsNullOrEmpty(sRetVal) Then
            If Not lsTemi.Contains(sRetVal) Then
                lsTemi.Add(sRetVal)
                cRender = New EasyRender

                CurrentThemeCI = sRetVal

                priAddMenuItem(sRetVal, buOpen.DropDownItems, True)
                priAddMenuItem(sRetVal, mnuThemeOpen.DropDownItems, True)

                priLoadProperties()

                cRender.Apply()
                isModi = True

                mnuThemeSaveAsBMP.Enabled = True
                mnuThemeSaveAsINI.Enabled = True
                buSaveAs.Enabled = True

                boRetVal = True
            Else
                App.BaseApp.Current.EventMan.Generate(501, sRetVal)
                boRetVal = False
            End If
        End If

        Return boRetVal
    End Function

    Public Function Salva() As Boolean
        ' The theme is saved under the current name; the modified flag is cleared only on success,
        ' so a failed save leaves Save enabled.
        Dim boTmp As Boolean = ThemeMan.SaveTheme(CurrentThemeCI, cRender)
        If boTmp Then
            isModi = False
        End If

        Return boTmp
    End Function

    Public Function SalvaINI() As Boolean
        ' Starts as True, so cancelling the dialog counts as success and the click handler shows
        ' no messages.
        Dim boRetVal As Boolean = True

        diaSave.Title = "Scegli dove salvare il tema"
        diaSave.Filter = App.BaseApp.Current.GetDialogFilter("INI")

        ' For a theme named "Blu" the suggested file name is "Tema Blu".
        diaSave.FileName = "Tema " & CurrentThemeCI

        If diaSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim spath As String = diaSave.FileName
            ' FileMode.Create overwrites an existing file, and FileShare.None keeps other handles
            ' out while the theme is written.
            Using fsTmp As New FileStream(spath, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
                boRetVal = ThemeMan.SaveTheme(fsTmp, cRender)
                fsTmp.Close()
            End Using
        End If

        Return boRetVal
    End Function

    Public Function ApriINI() As Boolean
        Dim boRetVal As Boolean = True

        diaOpen.Title = "Seleziona il tema da importare"
        diaOpen.Filter = App.BaseApp.Current.GetDialogFilter("INI")

        diaOpen.FileName = String.Empty

        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim spath As String = diaOpen.FileName

            ' A new theme is created first, with the input box prefilled with the chosen file's
            ' name without its folder (e.g. "Tema Blu.ini"), so the imported settings land in a
            ' fresh cRender. If that fails, the messages are shown here and boRetVal stays True,
            ' so the click handler does not show them again.
            If Nuovo(diaOpen.SafeFileName) Then
                Using fsTmp As New FileStream(spath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    ' The file is opened read-only with ReadWrite sharing, so other programs may
                    ' keep it open while the theme is read into cRender.
                    boRetVal = ThemeMan.LoadTheme(fsTmp, cRender)
                    fsTmp.Close()
                End Using
            Else
                App.BaseApp.Current.EventMan.Display()
            End If

        End If

        Return boRetVal
    End Function

    Public Function SalvaBMP() As Boolean
        Dim boRetVal As Boolean = True

        diaSave.Title = "Scegli dove salvare la palette"
        diaSave.Filter = App.BaseApp.Current.GetDialogFilter("BMP")

        diaSave.FileName = "Palette " & CurrentThemeCI

        If diaSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim spath As String = diaSave.FileName

            ' Before the capture, the palette picture and both preview frames are shown and the
            ' grid is hidden, so panMain holds what goes into the file.
            Dim ipicPalette As Image = ThemeMan.SavePicture(cRender)
            picPalette.Image = ipicPalette
            picPalette.Visible = True
            fraPreviewToolStrip.Visible = True
            fraPreviewStatusBar.Visible = True
            proRender.Visible = False

            ' The bitmap matches the panel's size (a 400x300 panel gives a 400x300 file). It is
            ' cleared to black so that any area DrawToBitmap leaves unpainted has a defined color.
            Using bmpMenuStrip As New Bitmap(panMain.Width, panMain.Height, Imaging.PixelFormat.Format24bppRgb)
                Using gfxMenuStrip As Graphics = Graphics.FromImage(bmpMenuStrip)
                    gfxMenuStrip.Clear(Color.Black)
                End Using

                panMain.DrawToBitmap(bmpMenuStrip, New Rectangle(0, 0, panMain.Width, panMain.Height))
                bmpMenuStrip.Save(spath, Imaging.ImageFormat.Bmp)
            End Using

        End If

        Return boRetVal
    End Function

    Public Function ApriBMP() As Boolean
        Dim boRetVal As Boolean = True

        diaOpen.Title = "Seleziona la palette da importare"
        diaOpen.Filter = App.BaseApp.Current.GetDialogFilter("BMP")

        diaOpen.FileName = String.Empty

        If diaOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sFile As String = diaOpen.FileName

            ' Image.FromFile keeps the file locked until the image is disposed; the Using block
            ' releases it once LoadPicture has copied the palette into cRender.
            Using bmpPalette As Bitmap = CType(Image.FromFile(sFile), Bitmap)
                boRetVal = ThemeMan.LoadPicture(bmpPalette, cRender)
            End Using

            ' When the index actually changes, comViewItem_SelectedIndexChanged reloads the grid
            ' with the general theme properties.
            comViewItem.SelectedIndex = 0
        End If

        Return boRetVal
    End Function

    ''' <summary>
    ''' The theme list is read only at run time and only from an existing, enabled manager;
    ''' otherwise the editor starts with no stored themes.
    ''' </summary>
    Public Sub New(ByRef cThemeManNEW As ThemeManager)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ThemeMan = cThemeManNEW

        If (Not App.BaseApp.DesignMode) AndAlso ThemeMan IsNot Nothing AndAlso ThemeMan.Enabled Then
            lsTemi = ThemeMan.GetThemeList
        Else
            lsTemi = New List(Of String)
        End If
    End Sub

    Private Sub frmEasyRenderEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        priAddMenuItem()
    End Sub

    Private Sub proRender_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles proRender.PropertyValueChanged
        'Qui faccio in modo che ogni volta che cambiano le proprietà di
        'un tema, quest'ultimo venga "Aggiornato".

        cRender.Apply()

        ' Each preview bar is repainted so it shows the values just applied.
        barMenu.Refresh()
        barEdit.Refresh()
        barStatus.Refresh()
        barPreview.Refresh()
        BarStatusPreview.Refresh()

        isModi = True
    End Sub

    ''' <summary>
    ''' One handler serves all four "new theme" commands; on failure it shows queued messages, such
    ''' as event 501 for a duplicate name.
    ''' </summary>
    Private Sub mnuThemeNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeNew.Click, buNew.Click, mnuThemeOpenNew.Click, mnuOpenNew.Click
        Dim bo As Boolean = Nuovo()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeSave.Click, buSave.Click
        Dim bo As Boolean = Salva()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeSaveAsINI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeSaveAsINI.Click, buSaveAs.Click
        Dim bo As Boolean = SalvaINI()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeOpenAsINI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeOpenAsINI.Click
        Dim bo As Boolean = ApriINI()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeSaveAsBMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeSaveAsBMP.Click
        Dim bo As Boolean = SalvaBMP()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeOpenAsBMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeOpenAsBMP.Click
        Dim bo As Boolean = ApriBMP()
        If bo = False Then
            App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuThemeClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThemeClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attached at run time by priAddMenuItem; the item's Tag holds the theme name. On success, the
    ''' renderer installed in ToolStripManager is adopted as cRender, and the cast throws if that
    ''' renderer is not an EasyRender. On failure the title loses the name and the grid is hidden,
    ''' but cRender keeps the previous renderer.
    ''' </summary>
    Private Sub mnuManCI_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf (sender) Is ToolStripMenuItem Then
            Dim ops As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If ops.Tag IsNot Nothing Then
                Dim sCI As String = ops.Tag.ToString()
                If ThemeMan.LoadTheme(sCI) Then
                    cRender = CType(ToolStripManager.Renderer, EasyRender)
                    CurrentThemeCI = sCI
                    priLoadProperties()

                    isModi = False
                Else
                    CurrentThemeCI = String.Empty
                    proRender.Visible = False
                End If
            End If
        End If
    End Sub

    Private Sub mnuViewItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewAll.Click, mnuViewColorTable.Click, mnuViewToolStrip.Click, mnuViewToolStripButton.Click, mnuViewSplitButton.Click, mnuViewStatusBar.Click, mnuViewPanel.Click, mnuViewMenuStrip.Click, mnuViewDropDownButton.Click, mnuViewToolStripControls.Click
        If TypeOf (sender) Is ToolStripMenuItem Then
            Dim ops As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If ops.Tag IsNot Nothing Then
                ' Each view menu item's Tag holds an index into comViewItem; changing
                ' SelectedIndex reloads the grid through comViewItem_SelectedIndexChanged, and
                ' items with a non-numeric Tag do nothing.
                If IsNumeric(ops.Tag) Then
                    Dim iTmp As Integer = CInt(ops.Tag)
                    comViewItem.SelectedIndex = iTmp
                End If
            End If
        End If
    End Sub

    Private Sub comViewItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comViewItem.SelectedIndexChanged
        If Not App.BaseApp.DesignMode Then
            priLoadProperties(comViewItem.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' When the list has entries, both drop-downs first get a separator. Names before the first "-"
    ''' are added disabled and later ones enabled, and a "-" adds a separator only to buOpen. For
    ''' {"Base","-","Blu"}, buOpen gets separator, Base (disabled), separator, Blu; mnuThemeOpen
    ''' gets separator, Base (disabled), Blu.
    ''' </summary>
    Private Sub priAddMenuItem()
        Dim flNoEmptyLine As Boolean = False

        If lsTemi.Count > 0 Then
            priAddMenuItem(String.Empty, buOpen.DropDownItems, flNoEmptyLine)
            priAddMenuItem(String.Empty, mnuThemeOpen.DropDownItems, flNoEmptyLine)
        End If

        For Each s As String In lsTemi
            If s = "-" Then
                priAddMenuItem(String.Empty, buOpen.DropDownItems, flNoEmptyLine)
                flNoEmptyLine = True
            Else
                priAddMenuItem(s, buOpen.DropDownItems, flNoEmptyLine)
                priAddMenuItem(s, mnuThemeOpen.DropDownItems, flNoEmptyLine)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A null or empty name gives a separator and boEnabled is ignored. Otherwise the item is named
    ''' "mnuMan" plus the name and carries the name in its Tag for mnuManCI_Click.
    ''' </summary>
    Private Sub priAddMenuItem(ByVal sCI As String, ByVal col As ToolStripItemCollection, ByVal boEnabled As Boolean)
        If String.IsNullOrEmpty(sCI) Then
            Dim lineNew As New ToolStripSeparator
            col.Add(lineNew)
        Else
            Dim miNew As New ToolStripMenuItem
            miNew.Name = "mnuMan" & sCI
            miNew.Text = sCI
            miNew.Tag = sCI
            miNew.Enabled = boEnabled

            AddHandler miNew.Click, AddressOf mnuManCI_Click

            col.Add(miNew)
        End If
    End Sub

    ''' <summary>
    ''' Always hides the palette picture. Indexes 1 to 7 select a sub-object with the toolbar
    ''' preview, and 8 and 9 select one with the status-bar preview. Any other value, including 0
    ''' and -1, selects the whole renderer.
    ''' </summary>
    Private Sub priLoadProperties(ByVal iIndex As Integer)
        picPalette.Visible = False

        If cRender Is Nothing Then
            proRender.Visible = False

            mnuThemeSaveAsBMP.Enabled = False
            mnuThemeSaveAsINI.Enabled = False
            buSaveAs.Enabled = False
            Return
        End If

        Dim CurrentItem As Object = cRender
        Dim sLabel As String = String.Empty

        Select Case iIndex
            Case 1
                CurrentItem = cRender.ColorTable
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà della tavolozza dei colori (sola lettura)."
            Case 2
                CurrentItem = cRender.MenuStrip
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà della barra dei menù."
            Case 3
                CurrentItem = cRender.Toolstrip
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà della barra degli strumenti."
            Case 4
                CurrentItem = cRender.ToolstripControls
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà degli elementi funzionali della barra degli strumenti."
            Case 5
                CurrentItem = cRender.ToolstripButton
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà dei pulsanti della barra degli strumenti."
            Case 6
                CurrentItem = cRender.DropDownButton
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà dei pulsanti tipo 'DropDown' della barra degli strumenti."
            Case 7
                CurrentItem = cRender.SplitButton
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà dei pulsanti tipo 'SplitButton' della barra degli strumenti."
            Case 8
                CurrentItem = cRender.StatusBar
                fraPreviewStatusBar.Visible = True
                fraPreviewToolStrip.Visible = False
                sLabel = "Proprietà della barra di stato."
            Case 9
                CurrentItem = cRender.Panels
                fraPreviewStatusBar.Visible = True
                fraPreviewToolStrip.Visible = False
                sLabel = "Proprietà dei pannelli della barra di stato."
            Case Else
                fraPreviewStatusBar.Visible = False
                fraPreviewToolStrip.Visible = True
                sLabel = "Proprietà generali del tema."
        End Select

        mnuThemeSaveAsBMP.Enabled = True
        mnuThemeSaveAsINI.Enabled = True
        buSaveAs.Enabled = True

        ' The grid edits the chosen object itself, so its changes go straight into cRender and are
        ' applied by proRender_PropertyValueChanged.
        proRender.SelectedObject = CurrentItem
        proRender.Visible = True

        labStatus.Text = sLabel
    End Sub

    Private Sub priLoadProperties()
        Dim iTmp As Integer = 0
        ' With no selection (-1), index 0 is used, which shows the general theme properties.
        If comViewItem.SelectedIndex >= 0 Then
            iTmp = comViewItem.SelectedIndex
        End If

        priLoadProperties(iTmp)
    End Sub

End Class
End Namespace
