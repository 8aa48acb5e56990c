' Shows a login dialog that lists the users of a cemfuDataSet's Utente table as grouped tiles and
' returns the chosen user, the typed password and an autologin choice to the caller. The caller
' sets DataSource, and optionally Filter and IsReLogin, before the form loads. On Load,
' proLoadUsers builds the image lists, loads the saved list layout, attaches the grouping
' callbacks, filters and binds the data and reselects the last user. Each selection change runs
' proRefreshUser to update the OK button, and buOk_Click asks for the password before closing with
' OK. The grouping column comes from a global configuration value or, when none is valid, from a
' local setting that is saved whenever the user regroups.
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.Win32
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Core.Log

Namespace Users
''' <summary>
''' Implements IAppWinStyle so the application styling code can treat panTitolo as this window's
''' title area.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form
    Implements IAppWinStyle

#Region "Membri privati"
    ''' <summary>
    ''' Must be set before Load, because proLoadUsers and proLoadUsersAvatars read its Utente and
    ''' UtenteConfigurazione tables directly.
    ''' </summary>
    Private dsDataSource As cemfuDataSet = Nothing
    ''' <summary>
    ''' Set to True only by a confirmed OK or by Cancel, so the caller can tell a button choice from
    ''' the window being closed some other way.
    ''' </summary>
    Private buButtonClicked As Boolean = False
    ''' <summary>
    ''' Kept in step with the list selection and cleared by Cancel. buOk_Click reads it to decide
    ''' whether a login can proceed.
    ''' </summary>
    Private rowUserSelected As cemfuDataSet.UtenteRow = Nothing
    ''' <summary>
    ''' Holds the text typed in the credentials dialog, or an empty string for a user with no
    ''' password. It is never compared with the row here, only handed to the caller.
    ''' </summary>
    Private sPassword As String = String.Empty
    Private boReLogin As Boolean = False
    ''' <summary>
    ''' Holds the state of the autologin checkbox once the optional confirmation message has been
    ''' answered.
    ''' </summary>
    Private boIsDefaultUser As Boolean = False
    ''' <summary>
    ''' An extra row filter expression that proLoadUsers ANDs verbatim onto the fixed state and
    ''' privilege filter.
    ''' </summary>
    Private sFilter As String = String.Empty
    ''' <summary>
    ''' The shared 24x24 icon library, used for the images on the OK and Cancel buttons.
    ''' </summary>
    Private il24 As ImageList = Nothing
    ''' <summary>
    ''' A per-form 64x64 image list used for the tile icons. Privilege images are keyed by a
    ''' three-digit code, and user photos are keyed by the user's GUID.
    ''' </summary>
    Private il64 As ImageList = Nothing
#End Region

#Region "Proprietà pubbliche"
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource As cemfuDataSet
        Get
            Return dsDataSource
        End Get
        Set(ByVal value As cemfuDataSet)
            dsDataSource = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ButtonClicked As Boolean
        Get
            Return buButtonClicked
        End Get
        Protected Set(ByVal value As Boolean)
            buButtonClicked = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property UserSelected As cemfuDataSet.UtenteRow
        Get
            Return rowUserSelected
        End Get
        Protected Set(ByVal value As cemfuDataSet.UtenteRow)
            rowUserSelected = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Password As String
        Get
            Return sPassword
        End Get
        Protected Set(ByVal value As String)
            sPassword = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsReLogin As Boolean
        Get
            Return boReLogin
        End Get
        Set(ByVal value As Boolean)
            boReLogin = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsDefaultUser As Boolean
        Get
            ' During a re-login the autologin choice is always reported as False, whatever the
            ' checkbox set.
            If IsReLogin Then
                Return False
            Else
                Return boIsDefaultUser
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boIsDefaultUser = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Filter As String
        Get
            Return sFilter
        End Get
        Set(ByVal value As String)
            sFilter = value
        End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property GlobalDefaultColumnGroupIndex As Integer
        Get
            ' Integer.MinValue is the sentinel for "no global setting". proLoadUsers reads it as
            ' letting the user pick the grouping column.
            Dim iValue As Integer = Integer.MinValue
            If Not BaseApp.DesignMode Then
                ' The configuration key is the form's full type name followed by
                ' ".GlobalDefaultColumnGroupIndex".
                Dim stRaw As String = clUtente.SystemUser.Configurazione(GetType(frmLogin).ToString & ".GlobalDefaultColumnGroupIndex")
                If IsNumeric(stRaw) Then
                    Dim iTest As Integer = CInt(stRaw)
                    ' Only 0 to 3 is accepted, matching the four list columns that proLoadUsers
                    ' configures. For example, "5" or "abc" leaves the sentinel in place.
                    If iTest >= 0 And iTest <= 3 Then
                        iValue = iTest
                    End If
                End If
            End If
            Return iValue
        End Get
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LocalDefaultColumnGroupIndex As Integer
        Get
            ' Falls back to 2, the privilege column, when the stored value is outside 0 to 3.
            Dim iValue As Integer = 2
            Dim iRaw As Integer = My.Settings.LocalDefaultColumnGroupIndex
            If iRaw >= 0 And iRaw <= 3 Then
                iValue = iRaw
            End If
            Return iValue
        End Get
        Set(ByVal value As Integer)
            ' Writes only a changed value that lies in 0 to 3. Anything out of range is silently
            ' ignored.
            If Not value = My.Settings.LocalDefaultColumnGroupIndex Then
                If value >= 0 And value <= 3 Then
                    My.Settings.LocalDefaultColumnGroupIndex = value
                End If
            End If
        End Set
    End Property

#End Region

#Region "Interfaccia delle proprietà IAppWinStyle IAppWinStyle"

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' Returns a new one-element array on every call.
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

#Region "Gestori di eventi"

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Boolean result is ignored, so a failed load just leaves the list empty.
        proLoadUsers()
    End Sub

    Private Sub grdUtenti_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdUtenti.DoubleClick
        ' Double-clicking a tile works like OK, but only when OK is enabled, which proRefreshUser
        ' allows only while a user is selected.
        If buOk.Enabled Then
            Me.buOk_Click(sender, e)
        End If
    End Sub

    Private Sub grdUtenti_AspectToStringConverting(ByVal sender As Object, ByVal e As Events.DataListViewValueCancelEventArgs) Handles grdUtenti.StateAspectToStringConverting
        ' Wraps the incoming format in the localized "(Utente {0})" pattern and adds a trailing
        ' space.
        e.Format = BaseApp.GetStringFormat("(Utente {0})", e.Format) & " "
    End Sub

    ''' <summary>
    ''' Chooses each tile's icon index. A user's own photo, stored under its GUID by
    ''' proLoadUsersAvatars, comes first, then the generic image for its privilege. If neither key
    ''' exists, e.Value is left untouched.
    ''' </summary>
    Private Sub grdUtenti_ImageGetting(ByVal sender As Object, ByVal e As Events.DataListViewValueCancelEventArgs) Handles grdUtenti.ImageGetting
        Try
            Dim INT_COL64 As Integer
            Dim rowData As DataRow = grdUtenti.ObjectToDataRow(e.RowObject)

            ' A missing row gives an empty key, and the privilege lookup below then throws and is
            ' swallowed by the empty Catch.
            Dim myGUID As String = If(rowData Is Nothing, String.Empty, rowData("GUID").ToString())

            INT_COL64 = If(myGUID IsNot Nothing AndAlso il64.Images.ContainsKey(myGUID), il64.Images.IndexOfKey(myGUID), -1)
            If INT_COL64 >= 0 Then
                e.Value = INT_COL64
            Else
                ' Se non c'è l'immagine puntuale dichiarata, verificare se è possibile assegnare 
                ' l'immagine in base ad un privilegio 
                myGUID = CInt(rowData("Privilegio")).ToString("000")
                ' The fallback key is the privilege padded to three digits. For example,
                ' Privilegio 2 gives the key "002".
                INT_COL64 = If(myGUID IsNot Nothing AndAlso il64.Images.ContainsKey(myGUID), il64.Images.IndexOfKey(myGUID), -1)
                If INT_COL64 >= 0 Then
                    e.Value = INT_COL64
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdUtenti_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles grdUtenti.ItemSelectionChanged
        ' Only a typed UtenteRow is accepted as the selection. Any other result clears
        ' UserSelected, which disables OK in proRefreshUser.
        Dim rowData As DataRow = grdUtenti.ObjectToDataRow()
        If rowData IsNot Nothing AndAlso TypeOf rowData Is cemfuDataSet.UtenteRow Then
            UserSelected = DirectCast(rowData, cemfuDataSet.UtenteRow)
        Else
            UserSelected = Nothing
        End If
        proRefreshUser()
    End Sub

    ''' <summary>
    ''' Attached only when no global grouping index is set. It stores the index of the column the
    ''' user grouped by, so the next login starts grouped the same way.
    ''' </summary>
    Private Sub grdUtenti_AfterCreatingGroups(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CreateGroupsEventArgs)
        Dim gbColumn As BrightIdeasSoftware.OLVColumn = e.Parameters.GroupByColumn
        If gbColumn IsNot Nothing Then
            LocalDefaultColumnGroupIndex = gbColumn.Index
        End If
    End Sub


#End Region

#Region "Helper methods"

    ''' <summary>
    ''' Groups users by the upper-cased first letter of Nominativo. For example, "  mario " is
    ''' trimmed to "mario" and gives "M". A null, blank or failing row gives the sentinel "ZZ".
    ''' </summary>
    Private Function colNominativo_GroupKeyGetter(ByVal rowObject As Object) As Object
        Dim obRet As String = "ZZ"
        Try
            Dim rowFound As DataRow = grdUtenti.ObjectToDataRow(rowObject)
            If (Not rowFound Is Nothing) AndAlso (Not rowFound.IsNull("Nominativo")) Then
                Dim stVal As String = rowFound("Nominativo").ToString().Trim
                If Not String.IsNullOrEmpty(stVal) Then
                    ' A single-character name is used whole, because Substring(0, 1) would return
                    ' the same character.
                    If stVal.Length = 1 Then
                        obRet = stVal.ToUpperInvariant
                    Else
                        obRet = stVal.Substring(0, 1).ToUpperInvariant
                    End If
                End If
            End If
        Catch ex As Exception
            obRet = "ZZ"
        End Try
        Return obRet
    End Function

    Private Function colNominativo_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim stRet As String = If(groupKey Is Nothing, "ZZ", groupKey.ToString())
        ' The "ZZ" sentinel group is titled with the localized "<senzanome>" text. Every other key
        ' is shown as it stands.
        If stRet = "ZZ" Then
            stRet = BaseApp.GetString("<senzanome>")
        End If
        Return stRet
    End Function

    ''' <summary>
    ''' Uses the privilege value cast to enRuoliUtente as the group key. A null or failing value
    ''' gives Nothing, which the title converter shows as "&lt;sconosciuto&gt;".
    ''' </summary>
    Private Function colPrivilegio_GroupKeyGetter(ByVal rowObject As Object) As Object
        Dim obRet As Object = Nothing
        Try
            Dim rowFound As DataRow = grdUtenti.ObjectToDataRow(rowObject)
            If (Not rowFound Is Nothing) AndAlso (Not rowFound.IsNull("Privilegio")) Then
                obRet = DirectCast(rowFound("Privilegio"), enRuoliUtente)
            End If
        Catch ex As Exception
            obRet = Nothing
        End Try
        Return obRet
    End Function

    Private Function colPrivilegio_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim stRet As String = String.Empty
        Try
            If (Not groupKey Is Nothing) AndAlso (TypeOf groupKey Is enRuoliUtente) Then
                ' The title is the enum member's name passed through localization.
                stRet = BaseApp.GetString(DirectCast(groupKey, enRuoliUtente).ToString)
            Else
                stRet = BaseApp.GetString("<sconosciuto>")
            End If
        Catch ex As Exception
            stRet = BaseApp.GetString("<sconosciuto>")
        End Try
        Return stRet
    End Function

    ''' <summary>
    ''' Sorts users into buckets by whole days between the last access and now: 0 for under one day,
    ''' 10 for up to 30 days, 20 for older, and Integer.MaxValue for a null date or an error.
    ''' </summary>
    Private Function colUltimoAccesso_GroupKeyGetter(ByVal rowObject As Object) As Object
        Dim obRet As Object = Integer.MaxValue
        Try
            Dim rowFound As DataRow = grdUtenti.ObjectToDataRow(rowObject)
            If (Not rowFound Is Nothing) AndAlso (Not rowFound.IsNull("dtUltimoAccesso")) Then
                Dim dtLogin As DateTime = DirectCast(rowFound("dtUltimoAccesso"), DateTime)
                Dim tsTime As TimeSpan = dtLogin.Subtract(Now)
                ' TimeSpan.Days truncates, so an access 23 hours ago counts as 0 and a calendar
                ' "yesterday" can fall under "Oggi". For example, an access 12 days ago gives -12,
                ' then 12, and so bucket 10.
                Dim iTest As Integer = Math.Abs(tsTime.Days)
                If iTest <= 0 Then
                    obRet = 0
                ElseIf iTest > 0 AndAlso iTest <= 30 Then
                    obRet = 10
                ElseIf iTest > 30 AndAlso iTest < Integer.MaxValue Then
                    obRet = 20
                End If
            End If
        Catch ex As Exception
            obRet = Integer.MaxValue
        End Try
        Return obRet
    End Function

    Private Function colUltimoAccesso_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim stRet As String = String.Empty
        Try
            Dim iKey As Integer = Integer.MaxValue
            ' A non-numeric or missing key keeps Integer.MaxValue, which falls to Case Else. Users
            ' with a null last access therefore appear under "<sconosciuto>".
            If (Not groupKey Is Nothing) AndAlso (IsNumeric(groupKey)) Then
                iKey = CInt(groupKey)
            End If
            Select Case iKey
                Case Integer.MinValue
                    stRet = BaseApp.GetString("Mai")
                Case 0
                    stRet = BaseApp.GetString("Oggi")
                Case 10
                    stRet = BaseApp.GetString("Recentemente")
                Case 20
                    stRet = BaseApp.GetString("Tempo fa")
                Case Else
                    stRet = BaseApp.GetString("<sconosciuto>")
            End Select
        Catch ex As Exception
            ' Any conversion error is titled "Mai".
            stRet = BaseApp.GetString("Mai")
        End Try
        Return stRet
    End Function

    Private Sub buOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOk.Click
        Dim boActionDone As Boolean = False
        ' Nothing happens when no user is selected or the user's Stato is "BLO". The dialog then
        ' stays open.
        If (Not UserSelected Is Nothing) AndAlso (Not UserSelected.Stato = "BLO") Then
            If Not UserSelected.IsPasswordNull Then
                ' Richiedere l'inserimento della password prima di permettere il login
                Dim frmAuth As New frmGenericCredentials()
                frmAuth.Prompt = BaseApp.GetString("Inserisci la password dell'utente selezionato:")
                ' The prompt is fixed to the selected user's CI, so only the password can be
                ' typed.
                frmAuth.UserName = UserSelected.CI
                frmAuth.UserNameReadOnly = True
                ' Cancelling the credentials prompt leaves boActionDone False, so the login dialog
                ' stays open for another choice.
                If frmAuth.ShowDialog(Me) = DialogResult.OK Then
                    Password = frmAuth.Password
                    boActionDone = True
                End If
            Else
                ' Forcing a password-less login...
                Password = String.Empty
                boActionDone = True
            End If
        End If
        If boActionDone Then
            IsDefaultUser = cheAutologin.Checked
            ' When autologin is ticked, message event 9611 is generated with the user's CI. If
            ' Generate returns True, the message is shown, and autologin is kept only when the
            ' answer is Ok.
            If IsDefaultUser AndAlso BaseApp.Current.EventMan.Generate(9611, New String() {UserSelected.CI}) Then
                IsDefaultUser = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Ok)
            End If
            ' Dialog result OK
            buOk.DialogResult = DialogResult.OK
            ' Setting DialogResult ends a modal ShowDialog with OK. Close also ends a non-modal
            ' display.
            DialogResult = DialogResult.OK
            ' Set last, so ButtonClicked is True only after a completed OK path.
            ButtonClicked = True
            Close()
        End If
    End Sub

    Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click
        ' Clears the results so the caller cannot read a stale user or password after a cancel.
        ' proLoadUsers disables this button during re-login and when no password-free Guest user
        ' exists.
        UserSelected = Nothing
        Password = String.Empty
        ButtonClicked = True
    End Sub

    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        ' Opens help using the file assigned to hlpProv in the constructor and the keyword set for
        ' this form.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

#End Region

#Region "Procedure e funzioni protette"

    ''' <summary>
    ''' Builds the whole list. It returns True only when layout "UTE.LOGIN" loads and every later
    ''' step succeeds. Any exception is logged and returns False.
    ''' </summary>
    Protected Overridable Function proLoadUsers() As Boolean
        Dim boRet As Boolean

        Try
            Dim defaultColuGroupIndex As Integer = GlobalDefaultColumnGroupIndex
            Dim currColuGroupIndex As Integer = 2

            ' Creates a fresh image list each time it is called, and proLoadUsersAvatars then adds
            ' user photos to it.
            il64 = absIconManager.Current.CreateImageList("UtentePrivilegio", enIconState.StateOnly, enIconSize.Size64x64, True)

            il24 = absIconManager.Current.Library(enIconSize.Size24x24)
            ' "Up000ZZZ" follows the same "Up" + three-digit privilege + "ZZZ" key pattern that
            ' proRefreshUser uses for the OK button.
            buCancel.Image = il24.Images("Up000ZZZ")

            grdUtenti.OwnerDraw = True
            grdUtenti.ColumnCheckVisible = False
            grdUtenti.ColumnRadioVisible = False
            grdUtenti.ColumnIconVisible = True

            grdUtenti.LargeImageList = il64
            grdUtenti.View = View.Tile
            ' 40 = 8 (margini sx / dx) + 20 (barra di scroll) + (8 * margini singoli colonne)
            grdUtenti.TileSize = New Size(CInt((grdUtenti.Width - 40 - 40) / 2), 76)

            ' With no global index, the headers are clickable so the user can regroup, and the
            ' grouping saved locally is used. With a global index, the headers are hidden and the
            ' global index always applies.
            If defaultColuGroupIndex = Integer.MinValue Then
                ' Decidere in base a quanto caricato l'ultima volta
                grdUtenti.HeaderStyle = ColumnHeaderStyle.Clickable
                currColuGroupIndex = LocalDefaultColumnGroupIndex
            Else
                ' E' definita da global settings, e si continuerà ad adottarla
                grdUtenti.HeaderStyle = ColumnHeaderStyle.None
                currColuGroupIndex = defaultColuGroupIndex
            End If

            ' Every other step depends on this layout loading. Without it the list is never bound,
            ' and the method returns False.
            If grdUtenti.LoadLayout("UTE.LOGIN", True) Then
                Dim colSort As BrightIdeasSoftware.OLVColumn = Nothing
                Dim soSort As SortOrder = SortOrder.None

                ' v. 4.26.112 - gestire le immagini personalizzate.
                proLoadUsersAvatars()

                ' AllColumns is indexed directly, so a layout with fewer than four columns throws
                ' here. The error is caught and logged, and the method returns False.
                If grdUtenti.AllColumns(0) IsNot Nothing Then
                    Dim col0 As BrightIdeasSoftware.OLVColumn = DirectCast(grdUtenti.AllColumns(0), BrightIdeasSoftware.OLVColumn)
                    col0.Sortable = True
                    col0.Groupable = True
                    If currColuGroupIndex = 0 Then
                        colSort = col0
                        soSort = SortOrder.Ascending
                    End If
                End If

                If grdUtenti.AllColumns(1) IsNot Nothing Then
                    Dim col1 As BrightIdeasSoftware.OLVColumn = DirectCast(grdUtenti.AllColumns(1), BrightIdeasSoftware.OLVColumn)
                    col1.GroupKeyGetter = AddressOf colNominativo_GroupKeyGetter
                    col1.GroupKeyToTitleConverter = AddressOf colNominativo_GroupKeyToTitleConverter
                    col1.Sortable = True
                    col1.Groupable = True
                    If currColuGroupIndex = 1 Then
                        colSort = col1
                        soSort = SortOrder.Ascending
                    End If
                End If

                If grdUtenti.AllColumns(3) IsNot Nothing Then
                    ' Index 3 holds the last-access column, although the local name is col2.
                    ' currColuGroupIndex is compared with the AllColumns index, the same value
                    ' that grdUtenti_AfterCreatingGroups saves.
                    Dim col2 As BrightIdeasSoftware.OLVColumn = DirectCast(grdUtenti.AllColumns(3), BrightIdeasSoftware.OLVColumn)
                    col2.GroupKeyGetter = AddressOf colUltimoAccesso_GroupKeyGetter
                    col2.GroupKeyToTitleConverter = AddressOf colUltimoAccesso_GroupKeyToTitleConverter
                    col2.Sortable = True
                    col2.Groupable = True
                    If currColuGroupIndex = 3 Then
                        colSort = col2
                        soSort = SortOrder.Ascending
                    End If
                End If

                If grdUtenti.AllColumns(2) IsNot Nothing Then
                    Dim col3 As BrightIdeasSoftware.OLVColumn = DirectCast(grdUtenti.AllColumns(2), BrightIdeasSoftware.OLVColumn)
                    col3.GroupKeyGetter = AddressOf colPrivilegio_GroupKeyGetter
                    col3.GroupKeyToTitleConverter = AddressOf colPrivilegio_GroupKeyToTitleConverter
                    col3.Sortable = True
                    col3.Groupable = True
                    ' Handled last, the privilege column becomes the sort column when index 2 is
                    ' chosen or no earlier column matched, and it sorts descending. For example,
                    ' index 3 selects the last-access column ascending, and this branch then does
                    ' not override it.
                    If currColuGroupIndex = 2 Or colSort Is Nothing Then
                        colSort = col3
                        soSort = SortOrder.Descending
                    End If
                End If

                grdUtenti.HasCollapsibleGroups = False
                grdUtenti.SpaceBetweenGroups = -100
                grdUtenti.ShowGroups = True
                ' ObjectListView builds its groups on the primary sort column, so this also
                ' chooses the grouping shown.
                If colSort IsNot Nothing AndAlso soSort <> SortOrder.None Then
                    grdUtenti.PrimarySortColumn = colSort
                    grdUtenti.PrimarySortOrder = soSort
                End If

                ' Hides rows whose Stato is 'DEL' and keeps only privileges 0, 1, 2 and 10. The
                ' caller's Filter can narrow this further but cannot widen it.
                Dim stCustomFilter As String = " ( Stato <> 'DEL' ) AND ( ( Privilegio = 0 ) OR ( Privilegio = 1 ) OR ( Privilegio = 2 ) OR ( Privilegio = 10 ) ) "
                If Not String.IsNullOrEmpty(Filter) Then stCustomFilter &= " AND ( " & Filter & " ) "
                grdUtenti.BindingSourceFilter = stCustomFilter

                ' The filter is assigned before binding, so it applies from the first display.
                grdUtenti.SetDataSource(DataSource, "Utente")

                ' 4.25.70 - Gestire lo stato dei gruppi della lista
                If grdUtenti.OLVGroups IsNot Nothing Then
                    ' Makes every group non-collapsible and image-free, and forces the normal
                    ' state after binding.
                    For Each gint As BrightIdeasSoftware.OLVGroup In grdUtenti.OLVGroups
                        gint.Collapsible = False
                        gint.ExtendedImage = Nothing
                        gint.TitleImage = Nothing
                        gint.State = BrightIdeasSoftware.GroupState.LVGS_NORMAL
                    Next
                End If

                ' A re-login cannot be cancelled and hides the autologin option. Otherwise Cancel
                ' stays enabled only when a Guest row exists and it has no password.
                If IsReLogin Then
                    buCancel.Enabled = False
                    cheAutologin.Visible = False
                Else
                    Dim userGuest As cemfuDataSet.UtenteRow = DataSource.Utente.FindByGUID(BaseApp.Current.GlobalGUID("Guest"))
                    If userGuest Is Nothing Then
                        buCancel.Enabled = False
                    ElseIf Not userGuest.IsPasswordNull Then
                        buCancel.Enabled = False
                    End If
                End If

                ' Reselects the user whose GUID is stored in the settings and scrolls that tile
                ' into view when it is found.
                If My.Settings.UtenteGUID <> Guid.Empty Then
                    grdUtenti.Find(My.Settings.UtenteGUID, False)
                    If grdUtenti.SelectedIndex >= 0 Then
                        grdUtenti.EnsureVisible(grdUtenti.SelectedIndex)
                    End If
                End If

                ' Attached only after the first binding, so the groups built during this load do
                ' not write back the setting.
                If defaultColuGroupIndex = Integer.MinValue Then
                    AddHandler grdUtenti.AfterCreatingGroups, AddressOf grdUtenti_AfterCreatingGroups
                End If

                ' Calls the Win32 ShowScrollBar with bar 0 (horizontal) and show false, which
                ' hides the horizontal scroll bar of the list.
                Framework.NativeMethods.ShowScrollBar(grdUtenti.Handle, 0, 0)

                boRet = True
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function

    ''' <summary>
    ''' Loads custom user photos. Each UtenteConfigurazione row with Dato 'CEM419.Utente.Logo' holds
    ''' a Base64 image, and "FORBIDDEN" or empty values are skipped. It returns False when the
    ''' Utente table is empty.
    ''' </summary>
    Protected Overridable Function proLoadUsersAvatars() As Boolean
        Dim boRet As Boolean

        Try
            If DataSource.Utente.Rows.Count > 0 Then
                Dim _Rows As cemfuDataSet.UtenteConfigurazioneRow() = CType(DataSource.UtenteConfigurazione.Select(" Dato = 'CEM419.Utente.Logo' "), cemfuDataSet.UtenteConfigurazioneRow())
                If _Rows IsNot Nothing AndAlso _Rows.Length > 0 Then
                    Dim fblobmanager As New clBLOBMan
                    ' Alpha 0, so any padding added while resizing is transparent.
                    Dim bgImg As Color = Color.FromArgb(0, 255, 255, 255)
                    For Each _Row As cemfuDataSet.UtenteConfigurazioneRow In _Rows
                        If Not _Row.IsValoreNull AndAlso Not String.IsNullOrEmpty(_Row.Valore) AndAlso Not _Row.Valore = "FORBIDDEN" Then
                            Dim privilegio As String = String.Empty
                            If _Row.UtenteRow IsNot Nothing Then
                                ' The privilege code comes from the parent user row. With no
                                ' parent row it stays empty, and the bare photo is stored with no
                                ' overlay.
                                privilegio = _Row.UtenteRow.Privilegio.ToString("000")
                            End If
                            ' Each photo has its own Try, so one bad Base64 value or image is
                            ' logged and skipped without stopping the rest.
                            Try
                                Dim CustomPhoto As String = _Row.Valore
                                Dim upImage As Image = Nothing
                                Dim dnImage As Image = Nothing
                                Dim utenteIcon As Image = If(String.IsNullOrEmpty(privilegio), Nothing, absIconManager.Current.GetSingleResourceImage("OverUp" & privilegio & "ZZZ", enIconSize.Size64x64, False))
                                Dim mask64Icon As Image = If(String.IsNullOrEmpty(privilegio), Nothing, absIconManager.Current.GetSingleResourceImage("OverMaskUpZZZZZZ", enIconSize.Size64x64, False))
                                ' v. 4.26.11: gestire i blob con massima compatibilità
                                Using MemoryStr = New System.IO.MemoryStream(Convert.FromBase64String(CustomPhoto), False)
                                    upImage = Image.FromStream(MemoryStr)
                                    ' Resize
                                    upImage = fblobmanager.ResizeFixedSize(upImage, 64, 64, bgImg)
                                    MemoryStr.Close()
                                End Using
                                If utenteIcon IsNot Nothing Then
                                    ' Combines the photo with the privilege overlay and the mask
                                    ' into a single image.
                                    dnImage = absIconManager.Current.DrawCompleteResource(upImage, mask64Icon, utenteIcon)
                                Else
                                    dnImage = upImage
                                End If
                                ' Stored under the user's GUID, which is the first key that
                                ' grdUtenti_ImageGetting looks up.
                                absIconManager.Current.SetImage(_Row.GUIDP_Utente.ToString, il64, dnImage)
                            Catch ex As Exception
                                BaseApp.Current.GlobalLogger.Append(ex)
                            End Try
                        End If

                    Next


                End If
                boRet = True
            Else
                boRet = False
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function


    ''' <summary>
    ''' Updates the OK button, the last-access label and the autologin checkbox to match
    ''' UserSelected. Every selection change calls it.
    ''' </summary>
    Protected Function proRefreshUser() As Boolean
        Dim boRet As Boolean

        Try
            If Not UserSelected Is Nothing Then
                buOk.Enabled = True
                buOk.Text = BaseApp.GetStringFormat("Accedi con {0}", UserSelected.CI)
                ' Uses the "Up" + three-digit privilege + "ZZZ" key. For example, Privilegio 10
                ' looks up "Up010ZZZ" in the 24x24 library.
                buOk.Image = il24.Images("Up" & UserSelected.Privilegio.ToString("000") & "ZZZ")
                buOk.Padding = New Padding(12, 0, 0, 0)
                If Not UserSelected.IsdtUltimoAccessoNull Then
                    ' Shows the last access as "Ultimo accesso:" followed by a line break and the
                    ' span text from TimeUtils.TimeSpanDS.
                    labdtUltimoAccesso.Text = BaseApp.GetString("Ultimo accesso:") & " " & Environment.NewLine & TimeUtils.TimeSpanDS(UserSelected.dtUltimoAccesso)
                    labdtUltimoAccesso.Visible = True
                Else
                    labdtUltimoAccesso.Text = String.Empty
                    labdtUltimoAccesso.Visible = False
                End If
                cheAutologin.Enabled = True
            Else
                buOk.Enabled = False
                buOk.Text = BaseApp.GetString("Accedi")
                buOk.Image = Nothing
                buOk.Padding = New Padding(0, 0, 0, 0)
                cheAutologin.Enabled = False
                labdtUltimoAccesso.Visible = False
            End If
            ' Hides the horizontal scroll bar again after each selection change, with the same
            ' call used at load.
            Framework.NativeMethods.ShowScrollBar(grdUtenti.Handle, 0, 0)
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function

#End Region

#Region "Costruttore"

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' In design mode every application service is skipped, so the form can open in the
        ' designer.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Controls)
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                ' The selection highlight uses the theme's highlighted ribbon-button colour. It is
                ' set only when a theme manager exists.
                grdUtenti.HighlightBackgroundColor = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.BottoneMenuRibbonApplicazione_10_Evidenziato)
            End If

            hlpProv.HelpNamespace = BaseApp.HelpFile
            ' Adds the application's window title after the form's own caption.
            Text = Text & " - " & BaseApp.Current.WindowsTitle
        End If

    End Sub

#End Region

End Class
End Namespace
