' Dialog for browsing, editing and picking rich-text models, each stored as a row of a local
' TextModels table keyed by GUID. On load it merges database field titles into the shared
' ModelloTipo lookup (priLoadTipi) and fills TextModels through the data-object layer
' (priLoadModels). It then binds the grid, the ID and name boxes, the RTF editor and the type
' combo to the grid's binding source. Add, copy and delete change only the in-memory rows;
' priSaveModels writes them back when the user confirms with OK or a double-click. Confirming also
' copies the editor's RTF and plain text into SelectedRTF and SelectedTXT for the caller to read.
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.NetSpell.SpellChecker
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text

Public Class frmToolModelli
    Implements Global.Jallavik.Framework.App.IAppWinStyle

#Region " Constants "
    ''' <summary>
    ''' Key patterns for model types, where {0} takes a type code. MASK_MOD_2 also builds the keys
    ''' made in priLoadTipi, and both masks are put into the grid filter with "*" as the code.
    ''' </summary>
    Public Const MASK_MOD_1 As String = "CEM412.docFTASSchedaVR.{0}.Mod"
    Public Const MASK_MOD_2 As String = "CEM476.docFTVRSchedaARCampo.{0}.Mod"
#End Region

#Region " Private Members "
    ''' <summary>
    ''' Editing copy of the models: a single TextModels table whose schema is built in the
    ''' constructor. It is loaded and saved together with dsCEM through the same data-object
    ''' command.
    ''' </summary>
    Private dsModelli As DataSet = Nothing
    Private dsCEM As cemfuDataSet = Nothing
    Private ediModello As rtfEditor = Nothing
    ''' <summary>
    ''' Created by whichever of priLoadModels or priSaveModels runs first, then reused.
    ''' </summary>
    Private factory As DataObjectFactory
#End Region

#Region " Public Properties "
    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedRTF As String
        Get
            Return sSelectedRTF
        End Get
        Protected Set(ByVal value As String)
            sSelectedRTF = value
        End Set
    End Property
    Private sSelectedRTF As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedTXT As String
        Get
            Return sSelectedTXT
        End Get
        Protected Set(ByVal value As String)
            sSelectedTXT = value
        End Set
    End Property
    Private sSelectedTXT As String = String.Empty

    ''' <summary>
    ''' Setting a non-empty value switches the OK caption to the localised "Inserisci". The value is
    ''' read only in the Load handler, so it must be set before the form loads for it to preselect
    ''' comFiltro.
    ''' </summary>
    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Filter As String
        Get
            Return sFilter
        End Get
        Set(ByVal value As String)
            sFilter = value
            If (String.IsNullOrEmpty(sFilter)) Then
                buOk.Text = "&OK"
            Else
                buOk.Text = BaseApp.GetString("&Inserisci")
            End If
        End Set
    End Property
    Private sFilter As String = String.Empty
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Appends a blank model whose type is the filter combo's current value. ID is the row count
    ''' plus one, so with three rows the new one gets ID 4 and the name "Modello di testo 4" (with a
    ''' localised prefix). Rows marked deleted but not yet accepted still count toward that number.
    ''' Only GUID is a key, so IDs are not checked. Any exception is logged and the method returns
    ''' False.
    ''' </summary>
    Public Function Nuovo() As Boolean
        Dim bolDone As Boolean = False
        Try
            Dim tblModelli As DataTable = dsModelli.Tables("TextModels")
            Dim drXX As DataRow = tblModelli.NewRow
            drXX("GUID") = Guid.NewGuid
            drXX("ID") = tblModelli.Rows.Count + 1
            drXX("Tipo") = comFiltro.ComboBox.SelectedValue
            drXX("CI") = BaseApp.GetString("Modello di testo") & " " & drXX("ID")
            drXX("DS") = String.Empty
            drXX("DSTXT") = String.Empty
            tblModelli.Rows.Add(drXX)
            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function

    ''' <summary>
    ''' Duplicates the selected row under a new GUID, keeping its ID and type and appending "
    ''' (copia)" to the name. With no selection it does nothing and still returns True. If the GUID
    ''' is not in the table, Find yields Nothing and indexing it throws; the error is then logged
    ''' and False is returned.
    ''' </summary>
    Public Function Copia() As Boolean
        Dim bolDone As Boolean = False
        Try
            If grdModelli.SelectedIndex >= 0 Then
                Dim guidCopy As Guid = grdModelli.SelectedGUID
                If guidCopy <> Guid.Empty Then
                    Dim tblModelli As DataTable = dsModelli.Tables("TextModels")
                    Dim drOld As DataRow = tblModelli.Rows.Find(guidCopy)
                    Dim drXX As DataRow = tblModelli.NewRow
                    drXX("GUID") = Guid.NewGuid
                    drXX("ID") = drOld("ID")
                    drXX("Tipo") = drOld("Tipo")
                    drXX("CI") = drOld("CI") & " (copia)"
                    drXX("DS") = drOld("DS")
                    drXX("DSTXT") = drOld("DSTXT")
                    tblModelli.Rows.Add(drXX)
                End If
            End If
            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function

    ''' <summary>
    ''' Marks the selected model deleted in both dsModelli and dsCEM's UtenteConfigurazione,
    ''' matching both by the same GUID. Nothing reaches the database until priSaveModels runs. Rows
    ''' added since the last load are removed outright, as DataRow.Delete does for added rows.
    ''' </summary>
    Public Function Elimina() As Boolean
        Dim bolDone As Boolean = False
        Try
            If grdModelli.SelectedIndex >= 0 Then
                Dim guidCopy As Guid = grdModelli.SelectedGUID
                If guidCopy <> Guid.Empty Then
                    Dim drOld As DataRow = dsModelli.Tables("TextModels").Rows.Find(guidCopy)
                    If drOld IsNot Nothing Then
                        drOld.Delete()
                    End If
                    Dim drCEM As cemfuDataSet.UtenteConfigurazioneRow = dsCEM.UtenteConfigurazione.FindByGUID(guidCopy)
                    If drCEM IsNot Nothing Then
                        drCEM.Delete()
                    End If
                End If

            End If
            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Has the "UtenteConfigurazione" data object run GetModelli for the current user, passing
    ''' dsModelli as the command's ReturnValue and dsCEM as the working dataset. Resetting
    ''' SelectedIndex to -1 leaves no model chosen. That makes grdModelli_SelectedIndexChanged
    ''' collapse the editor panel and disable copy and delete.
    ''' </summary>
    Private Function priLoadModels() As Boolean
        Dim bolDone As Boolean = False
        Try
            If factory Is Nothing Then factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
            Dim doCEM As Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("UtenteConfigurazione")
            Using Cmd As New DataObjectCommand("GetModelli", clUtente.CurrentUser.UserGUID, "UtenteConfigurazione")
                Cmd.ReturnValue = dsModelli
                doCEM.Execute(dsCEM, Cmd)
            End Using
            grdModelli.SelectedIndex = -1
            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function

    Private Function priSaveModels() As Boolean
        Dim bolDone As Boolean = False
        Try
            ' Commits any pending grid edit so the current row's values are in dsModelli before
            ' they are sent.
            grdModelli.BindingSourceInstance.EndEdit()
            If factory Is Nothing Then factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
            Dim doCEM As Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("UtenteConfigurazione")
            ' Users with the system role send Guid.Empty in place of their own GUID; everyone else
            ' saves under their user GUID.
            Using Cmd As New DataObjectCommand("SetModelli", If(clUtente.CurrentUser.Ruolo <> enRuoliUtente.Sistema, clUtente.CurrentUser.UserGUID, Guid.Empty), "UtenteConfigurazione")
                Cmd.ReturnValue = dsModelli
                doCEM.Execute(dsCEM, Cmd)
                ' Errors that the command reports rather than throws are rethrown here. They are
                ' then logged and turn the result False, which buOk_Click uses to keep the dialog
                ' open.
                If Cmd.LastException IsNot Nothing Then Throw Cmd.LastException
            End Using
            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function

    ''' <summary>
    ''' Reads the distinct, non-null titles of 'EDI' fields for the current localisation and adds
    ''' each one as a ModelloTipo row keyed by a code derived from the title.
    ''' </summary>
    Private Function priLoadTipi() As Boolean
        Dim bolDone As Boolean = False
        Try
            Dim myConMan As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
            Dim toolsDba As DataToolsFactory = DataToolsFactory.Current(myConMan.DatabaseType)
            Dim tblTipi As DataTable = BaseApp.Current.LocaleDataSet.Tables("ModelloTipo")
            Using Conn As DbConnection = toolsDba.Activate(Of DbConnection)(myConMan.MyConnection("frmToolModelli.priLoadTipi").ConnectionString)
                Conn.Open()
                Dim query As String
                ' AR Modello campo
                query = "SELECT DISTINCT docFTVRSchedaARCampo.Titolo " &
                       "FROM docFTVRSchedaARCampo INNER Join " &
                       "docFTVRSchedaAR On docFTVRSchedaARCampo.GUIDP_AR = docFTVRSchedaAR.GUID INNER Join " &
                       "docFTVRScheda On docFTVRSchedaAR.GUIDP_VRScheda = docFTVRScheda.GUID INNER Join " &
                       "docFTVR On docFTVRScheda.GUIDP_DOC = docFTVR.GUID INNER Join " &
                       "FascicoloTecnico On docFTVR.GUID = FascicoloTecnico.GUID " &
                       "WHERE FascicoloTecnico.Localizzazione = @loca " &
                       "AND docFTVRSchedaARCampo.Titolo is not null " &
                       "AND docFTVRSchedaARCampo.Tipo = 'EDI' " &
                       "ORDER BY docFTVRSchedaARCampo.Titolo "
                Using Cmd As DbCommand = toolsDba.Activate(Of DbCommand)(query, Conn)
                    Dim prmLoca As DbParameter = toolsDba.Activate(Of DbParameter)("@loca", BaseApp.Localisation)
                    Cmd.Parameters.Add(prmLoca)
                    Dim Rdr As DbDataReader = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    While Rdr.Read
                        ' Null titles become empty strings and are skipped after trimming.
                        Dim sDS As String = BaseApp.NotNull(Of String)(Rdr("Titolo"), String.Empty).Trim
                        If Not String.IsNullOrEmpty(sDS) Then
                            ' Key derivation removes spaces and single and double quotes, then
                            ' upper-cases the rest. So "Note d'uso" becomes "NOTEDUSO" and then
                            ' "CEM476.docFTVRSchedaARCampo.NOTEDUSO.Mod". Without single quotes,
                            ' the key cannot break the quoted literal that comFiltro builds.
                            Dim sCI As String = sDS.Replace(" "c, String.Empty).ToUpperInvariant
                            sCI = sCI.Replace("'"c, String.Empty)
                            sCI = sCI.Replace(ControlChars.Quote, String.Empty)
                            ' Caps the key at 255 characters. The mask is 35 characters long
                            ' including "{0}", so a code longer than 220 is cut to 220, and the
                            ' formatted key is then at most 252.
                            If (sCI.Length + MASK_MOD_2.Length) > 255 Then
                                sCI = sCI.Substring(0, 255 - MASK_MOD_2.Length)
                            End If
                            sCI = String.Format(MASK_MOD_2, sCI)
                            ' Find looks up ModelloTipo by its primary key, so a title already
                            ' present from an earlier load is not added twice.
                            Dim drXX As DataRow = tblTipi.Rows.Find(sCI)
                            If (drXX Is Nothing) Then
                                drXX = tblTipi.NewRow
                                drXX("CI") = sCI
                                drXX("DS") = sDS
                                tblTipi.Rows.Add(drXX)
                            End If
                        End If
                    End While
                End Using
                Conn.Close()
            End Using

            bolDone = True
        Catch ex As Exception
            bolDone = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bolDone
    End Function
#End Region

#Region " GUI Objects "
    ''' <summary>
    ''' While the editor has focus there is no accept button, so Enter inserts a line break instead
    ''' of closing the dialog. LostFocus puts buOk back.
    ''' </summary>
    Private Sub ediModello_GotFocus(sender As Object, e As EventArgs)
        AcceptButton = Nothing
    End Sub

    Private Sub ediModello_LostFocus(sender As Object, e As EventArgs)
        AcceptButton = buOk
    End Sub

    Private Sub buAdd_Click(sender As Object, e As EventArgs) Handles buAdd.Click
        Nuovo()
    End Sub

    Private Sub buCopy_Click(sender As Object, e As EventArgs) Handles buCopy.Click
        Copia()
    End Sub

    Private Sub buDel_Click(sender As Object, e As EventArgs) Handles buDel.Click
        Elimina()
    End Sub

    ''' <summary>
    ''' buOk carries DialogResult.OK, so the dialog closes after this handler. The selection is
    ''' captured before saving, and a failed save is logged and keeps the dialog open.
    ''' </summary>
    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        grdModelli.BindingSourceInstance.EndEdit()
        SelectedRTF = ediModello.Rtf
        SelectedTXT = ediModello.Text
        If Not priSaveModels() Then
            Me.DialogResult = DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection so a caller reading SelectedRTF and SelectedTXT after cancelling gets
    ''' empty strings. No save is attempted on this path.
    ''' </summary>
    Private Sub buCancel_Click(sender As Object, e As EventArgs) Handles buCancel.Click
        SelectedRTF = String.Empty
        SelectedTXT = String.Empty
    End Sub

    ''' <summary>
    ''' Double-clicking a row picks it like OK does, but closes with DialogResult.OK without
    ''' checking the result of priSaveModels.
    ''' </summary>
    Private Sub grdModelli_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles grdModelli.MouseDoubleClick
        If grdModelli.SelectedIndex >= 0 Then
            grdModelli.BindingSourceInstance.EndEdit()
            SelectedRTF = ediModello.Rtf
            SelectedTXT = ediModello.Text
            priSaveModels()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' With no selection the editor panel collapses. With a row selected, copy and delete follow
    ''' buAdd, which Load enables only for the system role.
    ''' </summary>
    Private Sub grdModelli_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdModelli.SelectedIndexChanged
        If Me.grdModelli.SelectedIndex < 0 Then
            If Not Me.panMain.Panel2Collapsed Then
                Me.panMain.Panel2Collapsed = True
            End If
            buCopy.Enabled = False
            buDel.Enabled = False
        Else
            If Me.panMain.Panel2Collapsed Then
                Me.panMain.Panel2Collapsed = False
            End If
            buCopy.Enabled = buAdd.Enabled
            buDel.Enabled = buAdd.Enabled
        End If
    End Sub

    Private Sub frmToolModelli_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Only users with the system role may add, copy or delete models.
            Me.buAdd.Enabled = clUtente.CurrentUser.Ruolo = enRuoliUtente.Sistema
            buDel.Enabled = buAdd.Enabled
            buCopy.Enabled = buAdd.Enabled
            ' Nothing is loaded or bound when the locale dataset has no tables.
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                ' Data is loaded and attached to the grid only if the saved grid layout loads; the
                ' field bindings below are added either way.
                If Me.grdModelli.LoadLayout("MODELLO.TOOL") Then
                    priLoadTipi()
                    priLoadModels()
                    grdModelli.SetDataSource(dsModelli, "TextModels")
                    grdModelli.BindingSourceInstance.Sort = " ID ASC, Tipo ASC "
                End If
                txtID.DataBindings.Add("Text", grdModelli.BindingSourceInstance, "ID", True, DataSourceUpdateMode.OnPropertyChanged)
                txtDS.DataBindings.Add("Text", grdModelli.BindingSourceInstance, "CI", True, DataSourceUpdateMode.OnPropertyChanged)
                ediModello.DataBindings.Add("Rtf", grdModelli.BindingSourceInstance, "DS", True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                ' This binding carries text only from the editor to the row.
                ' ControlUpdateMode.Never stops DSTXT from being pushed back into the editor,
                ' whose content comes from the RTF bound to DS.
                Dim binText As New Binding("Text", grdModelli.BindingSourceInstance, "DSTXT", True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                binText.ControlUpdateMode = ControlUpdateMode.Never
                ediModello.DataBindings.Add(binText)

                bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleTipo.DataMember = "ModelloTipo"
                comFiltro.ComboBox.DisplayMember = "DS"
                comFiltro.ComboBox.ValueMember = "CI"
                comFiltro.ComboBox.DataSource = BaseApp.Current.LocaleDataSet.Tables("ModelloTipo")
                comFiltro.ComboBox.DropDownWidth = 500
                ' Preselects the type passed in through Filter, which in turn applies the grid
                ' filter via comFiltro_SelectedIndexChanged.
                If Not String.IsNullOrEmpty(Me.Filter) Then
                    comFiltro.ComboBox.SelectedValue = Me.Filter
                End If
                comDato.DisplayMember = "DS"
                comDato.ValueMember = "CI"
                comDato.DataSource = bsLocaleTipo
                ' Binds the chosen type to the current row's Tipo, using DBNull when no type is
                ' chosen.
                comDato.DataBindings.Add("SelectedValue", grdModelli.BindingSourceInstance, "Tipo", True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
                comDato.DropDownWidth = 500
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' The editor panel starts collapsed whether or not loading succeeded.
            Me.panMain.Panel2Collapsed = True
        End Try

    End Sub

    ''' <summary>
    ''' Index 0 is treated as "no filter". Otherwise the filter reads, for a chosen type X: "Tipo =
    ''' 'X' OR Tipo = 'CEM412.docFTASSchedaVR.*.Mod' OR Tipo = 'CEM476.docFTVRSchedaARCampo.*.Mod'".
    ''' </summary>
    Private Sub comFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comFiltro.SelectedIndexChanged
        If comFiltro.SelectedIndex > 0 Then
            Dim sbFilter As New StringBuilder(512)
            sbFilter.AppendFormat("Tipo = '{0}' OR Tipo = '", comFiltro.ComboBox.SelectedValue.ToString)
            sbFilter.AppendFormat(MASK_MOD_1, "*")
            sbFilter.Append("' OR Tipo = '")
            sbFilter.AppendFormat(MASK_MOD_2, "*")
            sbFilter.Append("' ")
            grdModelli.BindingSourceFilter = sbFilter.ToString
        Else
            grdModelli.BindingSourceFilter = DirectCast(Nothing, String)
        End If
        Me.panMain.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' The editor's accessible name follows the model name typed in txtDS.
    ''' </summary>
    Private Sub txtDS_TextChanged(sender As Object, e As EventArgs) Handles txtDS.TextChanged
        Me.ediModello.AccessibleName = Me.txtDS.Text
    End Sub
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The TextModels schema is built only at run time. GUID is made the primary key because Copia
    ''' and Elimina look rows up with Rows.Find.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        If (Not BaseApp.DesignMode) Then
            BaseApp.FixDefaultFont(Controls)
            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
            InitializeMoreComponent()
            dsCEM = New cemfuDataSet
            dsModelli = New DataSet("TextModels")
            Dim tblTM As DataTable = dsModelli.Tables.Add("TextModels")
            tblTM.Columns.Add(New DataColumn("GUID", GetType(Guid)))
            tblTM.Columns.Add(New DataColumn("ID", GetType(Integer)))
            tblTM.Columns.Add(New DataColumn("Tipo", GetType(String)))
            tblTM.Columns.Add(New DataColumn("CI", GetType(String)))
            tblTM.Columns.Add(New DataColumn("DS", GetType(String)))
            tblTM.Columns.Add(New DataColumn("DSTXT", GetType(String)))
            tblTM.PrimaryKey = New DataColumn() {tblTM.Columns("GUID")}
        End If
    End Sub

    Private Sub InitializeMoreComponent()
        SuspendLayout()
        Try
            ' The editor is created in code and docked in panRTF. It gets the application spell
            ' checker, and its focus events are wired to swap AcceptButton.
            ediModello = New rtfEditor
            panRTF.Controls.Add(ediModello)
            ediModello.Dock = DockStyle.Fill
            ediModello.SetChecker(BaseApp.Current.MySpellChecker)
            ediModello.SetMenu(Nothing)
            AddHandler ediModello.GotFocus, AddressOf ediModello_GotFocus
            AddHandler ediModello.LostFocus, AddressOf ediModello_LostFocus
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ResumeLayout(False)
            PerformLayout()
        End Try
    End Sub
#End Region

#Region " IAppWinStyle Implementation "
    ''' <summary>
    ''' Gives panTitolo to the application styling as the form's title area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property
#End Region

End Class
