' A picker dialog that lists the window descriptions of the current form manager as large icons,
' grouped into category tabs, and lets the user choose one. On load, proViewFilter builds the
' category dictionary and the tabs, proInitGrid prepares the list view, Filter binds the list of
' the selected category, and proSelectDefaultEntity preselects an entry. SelectedCategory and
' SelectedEntity carry state in and out: a caller can preset them, OK writes the chosen entity
' into SelectedEntity and Cancel clears it. FilterDelegate lets a caller drop descriptions before
' they are grouped.
Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports BrightIdeasSoftware
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.Types
Imports Jallavik.Framework.Logger
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Tabs

Namespace FormManager
Public Class frmAddItem
    Implements IAppWinStyle
    ''' <summary>
    ''' Theme and font fixes run only at run time, so the designer keeps its default look.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Applicato stile.
        If Not BaseApp.DesignMode Then
            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            BaseApp.FixDefaultFont(Controls)
        End If

        ' Aggiungere le linee che seguono all'invocazione di InitializeComponent(). 

    End Sub

#Region " IAppWinStyle "

    ''' <summary>
    ''' Marks panTitolo as the title area that the theme styles.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Maps each category name to its descriptions; stays Nothing until proViewFilter finds at
    ''' least one category.
    ''' </summary>
    Private dicCategories As Dictionary(Of String, List(Of CALVIVANWindowDescription)) = Nothing
    Private sSelectedCategory As String = String.Empty
    Private sSelectedEntity As String = String.Empty
    Public Property SelectedCategory() As String
        Get
            Return sSelectedCategory
        End Get
        Set(ByVal Value As String)
            sSelectedCategory = Value
        End Set
    End Property

    Public Property SelectedEntity() As String
        Get
            Return sSelectedEntity
        End Get
        Set(ByVal Value As String)
            sSelectedEntity = Value
        End Set
    End Property

    ''' <summary>
    ''' Called once per description during proViewFilter; setting Cancel on the event args leaves
    ''' that description out of every tab.
    ''' </summary>
    Private deleFilterDelegate As EventHandler(Of CancelEventArgs(Of CALVIVANWindowDescription))
    Public Property FilterDelegate() As EventHandler(Of CancelEventArgs(Of CALVIVANWindowDescription))
        Protected Get
            Return deleFilterDelegate
        End Get
        Set(ByVal Value As EventHandler(Of CancelEventArgs(Of CALVIVANWindowDescription)))
            deleFilterDelegate = Value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Binds the grid to the list of SelectedCategory and returns that list. When there is no
    ''' dictionary or it is empty, the grid keeps its current content and Nothing is returned.
    ''' </summary>
    Public Function Filter() As List(Of CALVIVANWindowDescription)
        Dim lstFilter As List(Of CALVIVANWindowDescription) = Nothing
        If dicCategories IsNot Nothing Then
            If dicCategories.Count > 0 Then
                If dicCategories.TryGetValue(SelectedCategory, lstFilter) Then
                    grdEntities.DataSource = lstFilter
                Else
                    ' An unknown or empty category shows the list of the first tab in sorted
                    ' order, and the return value stays Nothing.
                    grdEntities.DataSource = dicCategories(dicCategories.Keys.OrderBy(Function(s) s).First)
                End If
            End If
        End If
        Return lstFilter
    End Function

    ''' <summary>
    ''' Rebuilds the category tabs from FormManager.Current.FormDescription. A description goes into
    ''' every category named in its Categories text, so "Anag;Vendite" puts it in both tabs.
    ''' </summary>
    Protected Function proViewFilter() As Boolean
        Try
            Dim tbiSel As TabStripButton = Nothing

            ' Aggiorna il tabs.
            RemoveHandler tabFilter.SelectedTabChanged, AddressOf tabFilter_SelectedTabChanged
            tabFilter.SuspendLayout()

            ' Nasconde tutti i TabButton
            For Each itmFilter As ToolStripItem In tabFilter.Items
                ' Buttons are hidden instead of removed, so a later rebuild finds them again by
                ' name and only shows them.
                If TypeOf itmFilter Is TabStripButton Then itmFilter.Visible = False
            Next

            ' Valorizza le categorie.
            ' Scorre tutti gli elementi nella FormDescription "FormManager.Current.FormDescription"
            dicCategories = Nothing
            For Each CALVIVANWinDesc As CALVIVANWindowDescription In FormManager.Current.FormDescription
                ' Usa il delegate per determinare se la voce va caricata.
                Dim CancelMe As Boolean = False
                If FilterDelegate IsNot Nothing Then
                    Dim FormEventArgs As New CancelEventArgs(Of CALVIVANWindowDescription)(CALVIVANWinDesc)
                    FilterDelegate.Invoke(Me, FormEventArgs)
                    CancelMe = FormEventArgs.Cancel
                End If
                If CancelMe Then Continue For
                ' Empty parts are dropped, so "A;;B" yields A and B, and a description with empty
                ' Categories appears in no tab. Parts are not trimmed, so "A; B" creates the keys
                ' "A" and " B".
                Dim sCategories() = CALVIVANWinDesc.Categories.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                If sCategories IsNot Nothing AndAlso sCategories.Length > 0 Then
                    For Each cat As String In sCategories
                        If dicCategories Is Nothing Then
                            ' The dictionary is created by the first category found; later
                            ' descriptions either open a new list or append to the existing one.
                            dicCategories = New Dictionary(Of String, List(Of CALVIVANWindowDescription)) From {{cat, New List(Of CALVIVANWindowDescription) From {CALVIVANWinDesc}}}
                        ElseIf Not dicCategories.ContainsKey(cat) Then
                            dicCategories.Add(cat, New List(Of CALVIVANWindowDescription) From {CALVIVANWinDesc})
                        Else
                            dicCategories(cat).Add(CALVIVANWinDesc)
                        End If
                    Next
                End If
            Next

            ' Visualizza tutti gli elementi.
            If dicCategories IsNot Nothing AndAlso dicCategories.Count > 0 Then
                Dim iIndex As Integer = 0
                ' Tabs follow the alphabetical order of the keys; iIndex is the rank of the key,
                ' used as the insert position for buttons created in this pass.
                For Each cx As String In dicCategories.Keys.OrderBy(Function(s) s)
                    Dim tbiCat As TabStripButton = Nothing
                    Dim isNewCat As Boolean = False
                    If tabFilter.Items.ContainsKey(cx) Then
                        tbiCat = DirectCast(tabFilter.Items(cx), TabStripButton)
                        tbiCat.Visible = True
                    Else
                        ' The button name stays equal to the dictionary key, because
                        ' SelectedTabChanged uses it as the category to filter on.
                        tbiCat = New TabStripButton With {.Name = cx, .Text = If(String.IsNullOrEmpty(cx), BaseApp.GetString("Tutti"), cx.Trim)}
                        isNewCat = True
                    End If
                    If isNewCat Then tabFilter.Items.Insert(iIndex, tbiCat)
                    ' With no SelectedCategory the first tab in sorted order is chosen; otherwise
                    ' the tab whose key matches it. If nothing matches, no tab is selected here.
                    If tbiSel Is Nothing AndAlso (String.IsNullOrEmpty(SelectedCategory) Or cx = SelectedCategory) Then tbiSel = tbiCat
                    iIndex += 1
                Next
            End If

            ' SelectedCategory is not updated by this selection. With an empty category, Filter's
            ' lookup of "" fails and it falls back to the first sorted list, the same tab selected
            ' here.
            If tbiSel IsNot Nothing Then tabFilter.SelectedTab = tbiSel

            Return True
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
            Return False
        Finally
            tabFilter.ResumeLayout(False)
            tabFilter.PerformLayout()
            AddHandler tabFilter.SelectedTabChanged, AddressOf tabFilter_SelectedTabChanged
        End Try
    End Function

    Protected Function proInitGrid() As Boolean
        Dim bReturn As Boolean = False
        Try
            grdEntities.View = View.LargeIcon
            ' Icons come from the 64x64 library, and ImageGetter supplies each row's index into
            ' it.
            grdEntities.LargeImageList = absIconManager.Current.Library(enIconSize.Size64x64)

            ' Proprietà della OLV.
            grdEntities.HeaderStyle = ColumnHeaderStyle.None
            grdEntities.ShowHeaderInAllViews = False
            grdEntities.ShowGroups = False
            ' Prepara la visualizzazione dell'icona.
            colDescription.ImageGetter = New ImageGetterDelegate(AddressOf grdEntities_ImageGetter)

            bReturn = True
        Catch Ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Selects the first bound entry whose Entity equals SelectedEntity or starts with it, so "Cli"
    ''' would match "Clienti". Grid order decides which of several matches wins.
    ''' </summary>
    Protected Sub proSelectDefaultEntity()
        Try
            If Not String.IsNullOrEmpty(SelectedEntity) Then
                For Each obj As Object In grdEntities.Objects
                    If TypeOf obj Is CALVIVANWindowDescription Then
                        Dim CalvivanWin As CALVIVANWindowDescription = CType(obj, CALVIVANWindowDescription)
                        If CalvivanWin.Entity = SelectedEntity Or CalvivanWin.Entity.StartsWith(SelectedEntity) Then
                            grdEntities.SelectedObject = CalvivanWin
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try
    End Sub

#End Region

#Region " Grid Event Handler "

#End Region

#Region " Event Handler "
    Private Sub frmAddItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Filter needs the categories, and preselection needs the objects that
        ' Filter binds. If either setup step fails, the grid stays unbound.
        If proViewFilter() AndAlso proInitGrid() Then
            Filter()
            ' Verifica elemento di default. '
            proSelectDefaultEntity()

        End If
    End Sub

    Private Sub tabFilter_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs)
        ' The tab name is the category key; with no tab the empty category triggers Filter's
        ' fallback.
        Dim sCat = If(e.SelectedTab Is Nothing, String.Empty, e.SelectedTab.Name)
        If SelectedCategory <> sCat Then
            SelectedCategory = sCat
            Filter()
        End If
    End Sub

    ''' <summary>
    ''' With nothing selected, SelectedEntity keeps whatever value it already had.
    ''' </summary>
    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        If grdEntities.SelectedObject IsNot Nothing AndAlso TypeOf grdEntities.SelectedObject Is CALVIVANWindowDescription Then
            Dim winDesc As CALVIVANWindowDescription = DirectCast(grdEntities.SelectedObject, CALVIVANWindowDescription)
            SelectedEntity = winDesc.Entity
        End If
    End Sub

    ''' <summary>
    ''' An empty SelectedEntity signals that no window was chosen.
    ''' </summary>
    Private Sub buCancel_Click(sender As Object, e As EventArgs) Handles buCancel.Click
        SelectedEntity = String.Empty
    End Sub

    Private Sub grdEntities_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdEntities.SelectedIndexChanged
        buOk.Enabled = grdEntities.SelectedIndex <> -1
    End Sub

    ''' <summary>
    ''' Returns the description's IconIndex as the image list index, or -1 for any other row object.
    ''' </summary>
    Private Function grdEntities_ImageGetter(rowObject As Object) As Object
        If rowObject IsNot Nothing AndAlso TypeOf rowObject Is CALVIVANWindowDescription Then
            Return CType(rowObject, CALVIVANWindowDescription).IconIndex
        End If
        Return -1
    End Function


#End Region

End Class
End Namespace
