' Used by the backup, restore
' and registration wizards: a wizard control with Back, Next, Finish, Cancel and Help buttons.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Wizard

    ''' <summary>
    ''' Arguments of CloseFromNext and CloseFromBack: Page is the page the wizard goes to; a handler
    ''' may point it at another page (or at the current one, to stay).
    ''' </summary>
    Public Class PageEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' The wizard passes in the page it proposes to go to: the next page in Pages order for
        ''' CloseFromNext, the previous one for CloseFromBack.
        ''' </summary>
        Public Sub New(ByVal page As WizardPage)
            Me.Page = page
        End Sub

        ''' <summary>
        ''' A handler may change this. Leaving it Nothing or setting it to the current page keeps
        ''' the wizard where it is, because Next and Back check for both cases.
        ''' </summary>
        Public Property Page As WizardPage
    End Class

    ''' <summary>One page of a Wizard.</summary>
    Public Class WizardPage
        Inherits Panel

        ''' <summary>
        ''' Fill docking makes a page take all the room its parent leaves it.
        ''' </summary>
        Public Sub New()
            Me.Dock = DockStyle.Fill
        End Sub

        ''' <summary>A page that ends the wizard (as its last page does): Next reads "Finish" and closes the form with OK.</summary>
        <DefaultValue(False)>
        Public Property IsFinishPage As Boolean

        ''' <summary>
        ''' priActivate raises the two Show events with the Wizard as sender, after the page has
        ''' been made visible and the buttons reset. The two Close events are raised before the
        ''' wizard leaves the page.
        ''' </summary>
        Public Event ShowFromNext As EventHandler
        Public Event ShowFromBack As EventHandler
        Public Event CloseFromNext As PageEventHandler
        Public Event CloseFromBack As PageEventHandler

        ''' <summary>
        ''' These are Friend so that only the Wizard raises them, each time with itself as the
        ''' sender.
        ''' </summary>
        Friend Sub OnShowFromNext(ByVal wiz As Wizard)
            RaiseEvent ShowFromNext(wiz, System.EventArgs.Empty)
        End Sub

        Friend Sub OnShowFromBack(ByVal wiz As Wizard)
            RaiseEvent ShowFromBack(wiz, System.EventArgs.Empty)
        End Sub

        Friend Sub OnCloseFromNext(ByVal wiz As Wizard, ByVal e As PageEventArgs)
            RaiseEvent CloseFromNext(wiz, e)
        End Sub

        Friend Sub OnCloseFromBack(ByVal wiz As Wizard, ByVal e As PageEventArgs)
            RaiseEvent CloseFromBack(wiz, e)
        End Sub
    End Class

    ''' <summary>The pages of a Wizard, in order.</summary>
    Public Class PageCollection
        Inherits System.Collections.ObjectModel.Collection(Of WizardPage)

        ''' <summary>
        ''' Pages are added in array order, and that order is the one Back and Next walk. The last
        ''' page added becomes the finishing page.
        ''' </summary>
        Public Sub AddRange(ByVal pages As WizardPage())
            For Each p As WizardPage In pages
                Me.Add(p)
            Next
        End Sub
    End Class

    ''' <summary>Steps through its pages with Back and Next; the last page finishes the form.</summary>
    Public Class Wizard
        Inherits UserControl

        ''' <summary>
        ''' Position in this collection decides the neighbours, the first page and the finish page.
        ''' </summary>
        Private ReadOnly colPages As New PageCollection()
        Private ReadOnly panButtons As New Panel()
        Private WithEvents buBack As New Button()
        Private WithEvents buNext As New Button()
        Private WithEvents buCancel As New Button()
        Private WithEvents buHelp As New Button()
        ''' <summary>
        ''' This stays Nothing until OnLoad shows the first page. Until then Next and Back return
        ''' without doing anything.
        ''' </summary>
        Private pagCurrent As WizardPage

        Public Event HelpButtonClicked As EventHandler

        Public Sub New()
            Me.Dock = DockStyle.Fill
            panButtons.Dock = DockStyle.Bottom
            panButtons.Height = 40
            buHelp.Text = "?"
            ' Texts come from GetString keys. priActivate replaces buNext's text on each page
            ' change, so this first value holds only until a page is shown.
            buBack.Text = "< " & App.BaseApp.GetString("Indietro")
            buNext.Text = App.BaseApp.GetString("Avanti") & " >"
            buCancel.Text = App.BaseApp.GetString("Annulla")
            buHelp.Visible = False
            buHelp.Name = "buHelp" : buBack.Name = "buBack" : buNext.Name = "buNext" : buCancel.Name = "buCancel"
            ' Only width and top are set here. priLayoutButtons computes Left.
            For Each b As Button In New Button() {buHelp, buBack, buNext, buCancel}
                b.Width = 80
                b.Top = 8
                panButtons.Controls.Add(b)
            Next
            Me.Controls.Add(panButtons)
            ' The buttons are laid out again on each resize so they stay right-aligned as the
            ' panel's width changes.
            AddHandler panButtons.Resize, Sub() priLayoutButtons()
            priLayoutButtons()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Pages As PageCollection
            Get
                Return colPages
            End Get
        End Property

        ''' <summary>The page shown.</summary>
        Public ReadOnly Property Page As WizardPage
            Get
                Return pagCurrent
            End Get
        End Property

        Public Property BackEnabled As Boolean
            Get
                Return buBack.Enabled
            End Get
            Set(value As Boolean)
                buBack.Enabled = value
            End Set
        End Property

        Public Property NextEnabled As Boolean
            Get
                Return buNext.Enabled
            End Get
            Set(value As Boolean)
                buNext.Enabled = value
            End Set
        End Property

        Public Property CancelEnabled As Boolean
            Get
                Return buCancel.Enabled
            End Get
            Set(value As Boolean)
                buCancel.Enabled = value
            End Set
        End Property

        Public Property HelpVisible As Boolean
            Get
                Return buHelp.Visible
            End Get
            Set(value As Boolean)
                buHelp.Visible = value
            End Set
        End Property

        Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
            MyBase.OnLoad(e)
            ' The first page is shown only on the first load, and only when Pages has pages. It is
            ' activated as if reached by Next. With no pages nothing is shown and the buttons do
            ' nothing.
            If pagCurrent Is Nothing AndAlso colPages.Count > 0 Then priActivate(colPages(0), True)
        End Sub

        ''' <summary>
        ''' Buttons are placed from the right edge with 6 pixels between them. Example at width 400:
        ''' x starts at 392, Cancel is placed at 312, Next at 226 and Back at 140. Help is pinned 8
        ''' pixels from the left.
        ''' </summary>
        Private Sub priLayoutButtons()
            Dim x As Integer = panButtons.Width - 8
            For Each b As Button In New Button() {buCancel, buNext, buBack}
                x -= b.Width
                b.Left = x
                x -= 6
            Next
            buHelp.Left = 8
        End Sub

        ''' <summary>
        ''' Visibility and buttons are set before ShowFromNext or ShowFromBack is raised. A handler
        ''' can therefore disable Next or Back for its page, and its setting is not overwritten.
        ''' Each activation turns Next back on.
        ''' </summary>
        Private Sub priActivate(ByVal target As WizardPage, ByVal fromNext As Boolean)
            pagCurrent = target
            For Each p As WizardPage In colPages
                p.Visible = p Is target
            Next
            target.BringToFront()
            ' The index is -1 for a page that is not in Pages, so Back is disabled for such a page
            ' just as it is for the first page.
            Dim idx As Integer = colPages.IndexOf(target)
            buBack.Enabled = idx > 0
            buNext.Enabled = True
            ' The caption switches between "Fine" and "Avanti >" according to priIsFinish.
            buNext.Text = If(priIsFinish(target), App.BaseApp.GetString("Fine"), App.BaseApp.GetString("Avanti") & " >")
            If fromNext Then target.OnShowFromNext(Me) Else target.OnShowFromBack(Me)
        End Sub

        Private Function priIsFinish(ByVal pag As WizardPage) As Boolean
            ' A page finishes the wizard if it is flagged or if it is the last one. Example: with
            ' 3 pages, the page at index 2 equals Count - 1, so it finishes even without the flag.
            Return pag.IsFinishPage OrElse colPages.IndexOf(pag) = colPages.Count - 1
        End Function

        ''' <summary>Goes to the next page (CloseFromNext may choose another); on the last page closes the form with OK.</summary>
        Public Sub [Next]()
            If pagCurrent Is Nothing Then Return
            ' On a finishing page the form closes with OK, and CloseFromNext is not raised. If the
            ' wizard is not on a form, nothing happens.
            If priIsFinish(pagCurrent) Then
                Dim frm As Form = Me.FindForm()
                If frm IsNot Nothing Then
                    frm.DialogResult = DialogResult.OK
                    frm.Close()
                End If
                Return
            End If
            Dim idx As Integer = colPages.IndexOf(pagCurrent)
            ' This guard covers a current page that sits last in Pages or is not in Pages at all
            ' (index -1 + 1 would otherwise propose page 0).
            If idx + 1 >= colPages.Count Then Return
            Dim e As New PageEventArgs(colPages(idx + 1))
            ' The page being left may redirect the target through e.Page before anything changes.
            pagCurrent.OnCloseFromNext(Me, e)
            ' The wizard stays on the current page when the handler cleared the target or pointed
            ' it back at the current page.
            If e.Page IsNot Nothing AndAlso e.Page IsNot pagCurrent Then priActivate(e.Page, True)
        End Sub

        ''' <summary>Goes to the previous page (CloseFromBack may choose another).</summary>
        Public Sub Back()
            If pagCurrent Is Nothing Then Return
            Dim idx As Integer = colPages.IndexOf(pagCurrent)
            ' The first page, and a page not in Pages, have nowhere to go back to.
            If idx <= 0 Then Return
            Dim e As New PageEventArgs(colPages(idx - 1))
            pagCurrent.OnCloseFromBack(Me, e)
            ' This mirrors Next: a redirected target is honoured, and ShowFromBack is raised on
            ' it.
            If e.Page IsNot Nothing AndAlso e.Page IsNot pagCurrent Then priActivate(e.Page, False)
        End Sub

        Private Sub buNext_Click(sender As Object, e As System.EventArgs) Handles buNext.Click
            Me.Next()
        End Sub

        Private Sub buBack_Click(sender As Object, e As System.EventArgs) Handles buBack.Click
            Me.Back()
        End Sub

        ''' <summary>
        ''' Cancel closes the hosting form with DialogResult.Cancel and raises no page event. If
        ''' FindForm returns Nothing, the click does nothing.
        ''' </summary>
        Private Sub buCancel_Click(sender As Object, e As System.EventArgs) Handles buCancel.Click
            Dim frm As Form = Me.FindForm()
            If frm IsNot Nothing Then
                frm.DialogResult = DialogResult.Cancel
                frm.Close()
            End If
        End Sub

        ''' <summary>
        ''' The button is hidden until HelpVisible is set, so this event fires only after it is
        ''' shown.
        ''' </summary>
        Private Sub buHelp_Click(sender As Object, e As System.EventArgs) Handles buHelp.Click
            RaiseEvent HelpButtonClicked(Me, System.EventArgs.Empty)
        End Sub

    End Class

    ''' <summary>The banner of a first or last page: an image with a title and a text.</summary>
    Public Class InfoPage
        Inherits UserControl

        Private ReadOnly picImage As New PictureBox()
        Private ReadOnly labTitle As New Label()
        Private ReadOnly labText As New Label()

        ''' <summary>
        ''' Docked controls are laid out from the last one added. That is why the image claims the
        ''' full left edge first, the title the top of the remaining area, and the text fills what
        ''' is left.
        ''' </summary>
        Public Sub New()
            Me.Dock = DockStyle.Fill
            picImage.Dock = DockStyle.Left
            ' The picture is stretched into a column 164 pixels wide and as tall as the page.
            picImage.Width = 164
            picImage.SizeMode = PictureBoxSizeMode.StretchImage
            labTitle.Dock = DockStyle.Top
            labTitle.Height = 48
            ' The title uses the control's font family at 12 points bold.
            labTitle.Font = New Font(Me.Font.FontFamily, 12.0!, FontStyle.Bold)
            labText.Dock = DockStyle.Fill
            Me.Controls.Add(labText)
            Me.Controls.Add(labTitle)
            Me.Controls.Add(picImage)
        End Sub

        Public Property Image As Image
            Get
                Return picImage.Image
            End Get
            Set(value As Image)
                picImage.Image = value
            End Set
        End Property

        Public Property PageTitle As String
            Get
                Return labTitle.Text
            End Get
            Set(value As String)
                labTitle.Text = value
            End Set
        End Property

        Public Property PageText As String
            Get
                Return labText.Text
            End Get
            Set(value As String)
                labText.Text = value
            End Set
        End Property
    End Class

    ''' <summary>The header of an inner page: a title, a description and an image on the right.</summary>
    Public Class Header
        Inherits UserControl

        Private ReadOnly picImage As New PictureBox()
        Private ReadOnly labTitle As New Label()
        Private ReadOnly labDescription As New Label()

        ''' <summary>
        ''' The header is a 64-pixel band at the top. It uses the same reverse add order, so the
        ''' 64-pixel image takes the right edge before the title and description share the rest.
        ''' </summary>
        Public Sub New()
            Me.Dock = DockStyle.Top
            Me.Height = 64
            picImage.Dock = DockStyle.Right
            picImage.Width = 64
            picImage.SizeMode = PictureBoxSizeMode.CenterImage
            labTitle.Dock = DockStyle.Top
            labTitle.Height = 20
            ' The title uses the control's own font made bold, so it keeps the same size as the
            ' description.
            labTitle.Font = New Font(Me.Font, FontStyle.Bold)
            labDescription.Dock = DockStyle.Fill
            ' The left padding indents the description 12 pixels under the title.
            labDescription.Padding = New Padding(12, 0, 0, 0)
            Me.Controls.Add(labDescription)
            Me.Controls.Add(labTitle)
            Me.Controls.Add(picImage)
        End Sub

        Public Property Image As Image
            Get
                Return picImage.Image
            End Get
            Set(value As Image)
                picImage.Image = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return labTitle.Text
            End Get
            Set(value As String)
                labTitle.Text = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return labDescription.Text
            End Get
            Set(value As String)
                labDescription.Text = value
            End Set
        End Property
    End Class

End Namespace
