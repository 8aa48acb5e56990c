' Lets the user clone one data object, identified by GUIDChild in the DataMemberChildTable table,
' optionally under a new parent picked in the grid, with options for copy count, rename, redate,
' revision, simulation and sub-clone. The caller sets the table, typology and GUID properties and
' the factory, then calls Init. Init builds the clone command, loads candidate parents into the
' grid and initialises the progress form with that same command. OK shows the progress form
' modally, and its eStart event copies the UI choices into the shared command and runs the copy
' inline or on a background thread, depending on the UseThreadForCopy setting.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.UI
Imports System.Threading
Imports Jallavik.Framework.UI.Icons

Public Class frmClone
    Implements IAppWinStyle
    ''' <summary>
    ''' Creates the data objects for the parent table in Init and for the child table in the copy,
    ''' so it must be set before either runs.
    ''' </summary>
    Protected Friend factory As DataObjectFactory
    ''' <summary>
    ''' One command object is shared by both forms: Init builds it, frmCloPro.Init receives it,
    ''' eStart fills it, and the copy executes it.
    ''' </summary>
    Protected command As DataObjectCommandClone
    ''' <summary>
    ''' Progress dialog whose eStart event is what actually starts the copy.
    ''' </summary>
    Protected WithEvents frmCloPro As New frmCloneProgress
    ''' <summary>
    ''' Holds the parent rows bound to the grid, and is also passed to Execute for the copy.
    ''' </summary>
    Private ds As New Datasets.cemfuDataSet
    ''' <summary>
    ''' Used only when UseThreadForCopy is on, and kept so that a new start does not launch a second
    ''' copy while one is still running.
    ''' </summary>
    Private thrCopy As Thread
    ''' <summary>
    ''' Parsed from txtCopie. It starts at 1, the only count that allows renaming.
    ''' </summary>
    Private iCopie As Integer = 1
    Private sDataMemberParentTable As String = String.Empty
    Private sDataMemberChildTable As String = String.Empty
    Private sTipologiaMacchina As String = String.Empty
    Private sTipologiaNorma As String = String.Empty
    Private sDataFilter As String = String.Empty
    Private gGUIDChild As Guid = Guid.Empty
    Private gGuidParent As Guid = Guid.Empty
    Private sIconSet As String = String.Empty
    ''' <summary>
    ''' Set from the result of Init, so later calls return it without rebuilding; after a failure it
    ''' stays False and the next call tries again.
    ''' </summary>
    Private boInit As Boolean = False

    Public Overridable Property DataMemberTable As String
        Get
            Return sDataMemberParentTable
        End Get
        Set(ByVal Value As String)
            sDataMemberParentTable = Value
        End Set
    End Property
    Public Overridable Property DataMemberChildTable As String
        Get
            Return sDataMemberChildTable
        End Get
        Set(ByVal Value As String)
            sDataMemberChildTable = Value
        End Set
    End Property
    Public Overridable Property TipologiaMacchina As String
        Get
            Return sTipologiaMacchina
        End Get
        Set(ByVal Value As String)
            sTipologiaMacchina = Value
        End Set
    End Property
    Public Overridable Property TipologiaNorma As String
        Get
            Return sTipologiaNorma
        End Get
        Set(ByVal Value As String)
            sTipologiaNorma = Value
        End Set
    End Property
    Public Overridable Property DataFilter() As String
        Get
            Return sDataFilter
        End Get
        Set(ByVal Value As String)
            sDataFilter = Value
        End Set
    End Property
    Public Overridable Property GUIDChild As Guid
        Get
            Return gGUIDChild
        End Get
        Set(ByVal Value As Guid)
            gGUIDChild = Value
        End Set
    End Property
    Public Overridable Property GUIDParent As Guid
        Get
            Return gGuidParent
        End Get
        Set(ByVal Value As Guid)
            gGuidParent = Value
        End Set
    End Property
    Public Overridable Property IconSet() As String
        Get
            Return sIconSet
        End Get
        Set(ByVal Value As String)
            If sIconSet <> Value Then
                sIconSet = Value
            End If
        End Set
    End Property
    Public Overridable Property Icon32() As Image
        Get
            Return picIco.BackgroundImage
        End Get
        Set(ByVal Value As Image)
            ' The given image becomes the background and a fixed overlay resource is drawn on top,
            ' while the getter returns only the background.
            picIco.BackgroundImage = Value
            picIco.Image = My.Resources.StatoCLOOvers32
        End Set
    End Property
    Public Function Init() As Boolean
        If Not boInit Then
            Try
                ' Names derive from the child table; for example, child table "Norma" gives the
                ' command name "CloneNorma".
                Me.command = New DataObjectCommandClone("Clone" & DataMemberChildTable, GUIDChild, _
                                                         DataMemberChildTable, "Statistiche")
                '...Abilito icone e radio
                grdDestino.ColumnRadioVisible = True
                grdDestino.ColumnIconVisible = True
                grdDestino.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
                Dim sFilter As String = String.Empty
                ' For example, parent "Macchina" and child "FascicoloTecnico" with empty
                ' typologies give " ( OggettoParent = 'Macchina' )  AND ( OggettoFiglio =
                ' 'FascicoloTecnico' ) ". An empty table name matches the literal text 'NULL', not
                ' a database null.
                If DataMemberTable = String.Empty Then
                    sFilter = " ( OggettoParent = 'NULL' ) "
                Else
                    sFilter = " ( OggettoParent = '" & DataMemberTable & "' ) "
                End If
                If DataMemberChildTable = String.Empty Then
                    sFilter += " AND ( OggettoFiglio = 'NULL' ) "
                Else
                    sFilter += " AND ( OggettoFiglio = '" & Me.DataMemberChildTable & Me.TipologiaMacchina & Me.TipologiaNorma & "' ) "
                End If
                ' The filter and ID ordering select which stored "CloneString" property values the
                ' framework applies to this form's controls.
                BaseApp.Current.LoadWindowsPropertyValues("CloneString", sFilter, " ID ASC ", Me.Controls)
                If Not String.IsNullOrEmpty(Me.DataMemberTable) Then
                    ' Fills the dataset through a "Sync" command for the parent table, then adds
                    ' the view tables that the child type needs before binding the grid.
                    Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Me.DataMemberTable)
                    Dim cmd As DataObjectCommand = New DataObjectCommand("Sync" & Me.DataMemberTable, Nothing, Me.DataMemberTable)
                    dObj.Fill(Me.ds, cmd)
                    priLoadDB(Me.DataMemberChildTable, Me.ds)
                    grdDestino.SetDataSource(Me.ds, grdDestino.BindingSourceDataMember)
                    '...Seleziono la riga corrente
                    If GUIDParent <> Guid.Empty Then
                        grdDestino.Find(GUIDParent)
                    End If
                    ' OK starts enabled only if a row was found or is already selected.
                    buOk.Enabled = (grdDestino.SelectedIndex <> -1)
                    '...Aumento l'altezza della finestra
                    Me.Height = 650
                Else
                    '...Riduco al minimo la dimensione della finestra
                    Me.Height = Me.MinimumSize.Height
                    ' With no parent table there is no destination to choose, so the window is
                    ' locked to its minimum size and OK needs no selection.
                    Me.MaximumSize = Me.Size
                    buOk.Enabled = True
                End If
                '...Imposto l'icona
                frmCloPro.Icon32 = Me.Icon32
                '...Inzializzo
                Me.boInit = frmCloPro.Init(Me.command)
            Catch ex As Exception
                ' Errors are logged and Init returns False instead of throwing.
                Me.boInit = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
        Return Me.boInit
    End Function
    ''' <summary>
    ''' Adds extra view rows to the dataset based on the child object type. Only "Macchina" and
    ''' "FascicoloTecnico" load anything. Errors are logged and not rethrown, so Init carries on
    ''' with whatever was loaded.
    ''' </summary>
    Private Sub priLoadDB(ByVal sOggetto As String, ByRef ds2 As Datasets.cemfuDataSet)
        Try
            Select Case sOggetto
                Case "Macchina"
                    '...Proggetlista
                    Using ta As New Datasets.cemfuDataSetTableAdapters.ProgettoAziendaViewTableAdapter
                        ta.Fill(ds2.ProgettoAziendaView)
                    End Using
                Case "Macchina1"
                    '...Gruppi
                Case "Macchina2"
                    '...Pezzi
                Case "FascicoloTecnico"
                    '...LikeMacchine da clonare
                    Using ta As New Datasets.cemfuDataSetTableAdapters.MacchinaProgettoViewTableAdapter
                        ta.Fill(ds2.MacchinaProgettoView)
                    End Using
            End Select
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#Region "FORM Events"

    Public Sub New()
        Me.InitializeComponent()
        BaseApp.Current.ApplyStyle(Me)
        If Not BaseApp.DesignMode Then
        End If
    End Sub
    ''' <summary>
    ''' OK needs a selected row, or a hidden grid, plus a positive copy count; a count of "0" keeps
    ''' OK disabled even with a row selected.
    ''' </summary>
    Private Sub grdDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdDestino.SelectedIndexChanged
        buOk.Enabled = (grdDestino.SelectedIndex >= 0 Or grdDestino.Visible = False) And iCopie > 0
    End Sub

    Private Sub txtCopie_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCopie.TextChanged
        ' IsNumeric also accepts non-integers. CInt rounds them with banker's rounding ("2.5"
        ' gives 2), and text beyond the Integer range counts as zero. Zero or negative
        ' counts disable OK.
        If IsNumeric(txtCopie.Text) Then
            Try
                iCopie = CInt(txtCopie.Text)
            Catch ex As OverflowException
                iCopie = 0
            End Try
        Else
            iCopie = 0
        End If
        '...Rinomina
        If iCopie <> 1 Then
            ' Renaming is allowed only for a single copy, so any other count forces it off and the
            ' command gets an empty NewName.
            cheRename.Checked = False
            cheRename.Enabled = False
        Else
            cheRename.Enabled = True
        End If
        buOk.Enabled = (grdDestino.SelectedIndex >= 0 Or grdDestino.Visible = False) And iCopie > 0
    End Sub
    Private Sub cheRename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheRename.CheckedChanged
        txtNewName.ReadOnly = Not cheRename.Checked
    End Sub
    Private Sub cheRedate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheRedate.CheckedChanged
        comNewDate.Enabled = cheRedate.Checked
        If cheRedate.Checked Then
            ' Turning redate on resets the picker to the current date and time.
            comNewDate.Value = Now
        End If
    End Sub
    Private Sub buOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buOk.Click
        '...Testo il nuovo nome
        Dim boContinua As Boolean = True
        ' A blank new name for "Norma" needs confirmation, with a message that depends on whether
        ' TipologiaNorma is "CKL". If Generate returns False, boContinua stays True and the copy
        ' proceeds. The name is checked even when rename is unchecked.
        If Me.DataMemberChildTable = "Norma" And txtNewName.Text.Trim = "" Then
            If Me.TipologiaNorma = "CKL" Then
                If BaseApp.Current.EventMan.Generate(11883) Then
                    boContinua = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                End If
            Else
                If BaseApp.Current.EventMan.Generate(11882) Then
                    boContinua = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                End If
            End If
        End If
        ' The copy is not started here; the modal progress dialog raises eStart, which runs
        ' frmCloPro_eStart.
        If boContinua Then
            '...Inizio il processo
            frmCloPro.ShowDialog(Me)
        End If
    End Sub
    ''' <summary>
    ''' Exceptions are stored on the command instead of propagating. On the worker thread, an
    ''' unhandled exception would otherwise end the process.
    ''' </summary>
    Private Sub priCopyEntryPoint()
        '...Inizio il processo
        Try
            Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Me.DataMemberChildTable)
            dObj.Execute(Me.ds, Me.command)
        Catch ex As Exception
            Me.command.LastException = ex
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Refills the command from the controls on every start, so a repeated run uses the current
    ''' options.
    ''' </summary>
    Private Sub frmCloPro_eStart() Handles frmCloPro.eStart
        buOk.Enabled = False

        '...Assegno i valori al command
        With Me.command
            ' Clears any earlier cancellation and progress level, so a previous run does not
            ' affect this one.
            .Canceled = False
            .Progress.RepeatCount = iCopie
            .IsRevision = cheRevision.Checked
            .IsSimulation = cheSimulation.Checked
            .Progress.Level = 0
            .SubClone = cheSubClona.Checked
            .KeyValue = Me.GUIDChild
            ' A hidden grid means no new parent, which is signalled by Guid.Empty.
            If grdDestino.Visible Then
                .KeyNewFatherValue = Me.grdDestino.SelectedGUID
            Else
                .KeyNewFatherValue = Guid.Empty
            End If
            If cheRename.Checked Then
                .NewName = txtNewName.Text.Trim
            Else
                .NewName = String.Empty
            End If
            If cheRedate.Checked Then
                .NewDate = comNewDate.Value
            Else
                .NewDate = Nothing
            End If
        End With
        ' Inline mode blocks the UI thread until Execute returns. In thread mode, a start
        ' requested while the previous copy is alive launches nothing.
        If Not My.Settings.UseThreadForCopy Then
            Me.priCopyEntryPoint()
        Else
            ' A new worker thread is created unless the previous one is still running.
            If Me.thrCopy Is Nothing OrElse Not Me.thrCopy.IsAlive Then
                '...Devo ricominciare da capo
                Me.thrCopy = New Thread(AddressOf priCopyEntryPoint)
                ' A background thread does not keep the application alive, and copying the
                ' cultures keeps the worker's formatting and messages in line with the UI.
                Me.thrCopy.IsBackground = True
                Me.thrCopy.CurrentCulture = My.Application.Culture
                Me.thrCopy.CurrentUICulture = My.Application.UICulture
                Me.thrCopy.Name = "BackgroundCopy"
                Me.thrCopy.Start()
            End If
        End If
        ' OK is re-enabled right after the start; in thread mode the copy may still be running.
        buOk.Enabled = True
    End Sub
#End Region

#Region " Window * IAppWinStyle Implementation"

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            ' Only the title panel is reported to the framework as the title area for styling.
            Return New Windows.Forms.Control() {Me.panTitolo}
        End Get
    End Property

#End Region

End Class
