' Runs a wizard dialog that backs up the application's current SQL Server database through a
' clRANU engine. The welcome page looks for scheduled tasks named 'Backup' and may delete them.
' The requirements page builds its text from the active connection string and fills the data
' source fields that later pages test. The destination page lets the user pick a .bak file, lists
' the contents of an existing file and sets append or override. Leaving that page asks for
' confirmation, runs the backup and fills the finish page. Host code can add callbacks through
' write-only delegate properties, which are called on open, close, help, before the backup and
' after it.
Imports System.Data.SqlClient
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler

Namespace Jallavik.Framework.Data.Sql
Public Class frmWizardBackupDB

    '========================================== DATI

    Private cEngine As clRANU
    ''' <summary>
    ''' Created by priFillSetHeader the first time an existing file is listed, then reused and
    ''' rebound on later listings.
    ''' </summary>
    Private bsHeader As BindingSource

    '---
    Private sRequirements As String = String.Empty
    ''' <summary>
    ''' Set only by priMakeRequirementsText, so it stays empty until the requirements page has been
    ''' shown, and every "(LocalDB)" check treats an empty value as not containing it.
    ''' </summary>
    Private sDataSource As String = String.Empty
    Private sAttachDBFileName As String = String.Empty
    Private sInitialCatalog As String = String.Empty
    ''' <summary>
    ''' Full path of the backup file handed to the engine; the Default button sets it to an empty
    ''' string.
    ''' </summary>
    Private sSetDevice As String = String.Empty
    ''' <summary>
    ''' Comes from the browse dialog; while True, priFillSetHeader skips reading backup content and
    ''' forces override mode.
    ''' </summary>
    Private boNewFile As Boolean = False
    '---

    Private byLastStatus As enRANUActionStatus

    '========================================== ESTENSIONI

    Public ReadOnly Property Requirements() As String
        Get
            Return sRequirements
        End Get
    End Property

    Public ReadOnly Property DataSource() As String
        Get
            Return sDataSource
        End Get
    End Property
    Public ReadOnly Property AttachDBFileName() As String
        Get
            Return sAttachDBFileName
        End Get
    End Property
    Public ReadOnly Property InitialCatalog() As String
        Get
            Return sInitialCatalog
        End Get
    End Property
    ''' <summary>
    ''' The setter also writes the value to txtSetDevice, so assigning the property keeps the
    ''' textbox in sync; only this form or a subclass can assign it.
    ''' </summary>
    Public Property SetDevice() As String
        Get
            Return sSetDevice
        End Get
        Protected Set(ByVal value As String)
            sSetDevice = value
            txtSetDevice.Text = sSetDevice
        End Set
    End Property
    Public Property IsNewFile() As Boolean
        Get
            Return boNewFile
        End Get
        Protected Set(ByVal value As Boolean)
            boNewFile = value
        End Set
    End Property
    Public ReadOnly Property LastStatus() As enRANUActionStatus
        Get
            Return byLastStatus
        End Get
    End Property
    ''' <summary>
    ''' Each callback property holds a single handler: setting it replaces the previous one, and
    ''' Nothing turns the call off.
    ''' </summary>
    Public WriteOnly Property OpeningDelegate() As EventHandler(Of EventArgs)
        Set(ByVal value As EventHandler(Of EventArgs))
            deleOpening = value
        End Set
    End Property
    Private deleOpening As EventHandler(Of EventArgs)
    Public WriteOnly Property ClosingDelegate() As EventHandler(Of EventArgs)
        Set(ByVal value As EventHandler(Of EventArgs))
            deleClosing = value
        End Set
    End Property
    Private deleClosing As EventHandler(Of EventArgs)
    Public WriteOnly Property HelpingDelegate() As EventHandler(Of EventArgs(Of String))
        Set(ByVal value As EventHandler(Of EventArgs(Of String)))
            deleHelping = value
        End Set
    End Property
    Private deleHelping As EventHandler(Of EventArgs(Of String))
    Public WriteOnly Property BeforeActionDelegate() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            deleBeforeAction = value
        End Set
    End Property
    Private deleBeforeAction As EventHandler(Of System.ComponentModel.CancelEventArgs)
    Public WriteOnly Property AfterActionDelegate() As EventHandler(Of EventArgs(Of enRANUActionStatus))
        Set(ByVal value As EventHandler(Of EventArgs(Of enRANUActionStatus)))
            deleAfterAction = value
        End Set
    End Property
    Private deleAfterAction As EventHandler(Of EventArgs(Of enRANUActionStatus))
    ''' <summary>
    ''' Copies the UI choices into the engine, runs the backup and sets the finish page text from
    ''' the returned status. Returns True for both OK and Failed so the wizard moves to the finish
    ''' page either way. Any other status returns False and keeps the destination page open.
    ''' </summary>
    Public Function BackupDatabase() As Boolean
        ' The status is reset before the engine runs, so if the engine throws, LastStatus stays
        ' Unknown instead of keeping an earlier result.
        byLastStatus = enRANUActionStatus.Unknown
        Dim boResult As Boolean = True
        '.
        cEngine.SetName = txtSetName.Text
        cEngine.SetDescription = txtSetDescription.Text
        cEngine.SetDevice = SetDevice
        ' Example: a data source of "(LocalDB)\MSSQLLocalDB" gives False, and "SRV01\SQLEXPRESS"
        ' gives True.
        cEngine.AskTryDefault = Not (DataSource.Contains("(LocalDB)"))
        ' When override is not checked, the append radio is the one selected.
        cEngine.OverrideSet = opiSetOverride.Checked

        '.
        byLastStatus = cEngine.BackupDatabase

        '.
        Select Case byLastStatus
            Case enRANUActionStatus.OK
                infoFinish.PageTitle = BaseApp.GetString("Operazione conclusa con successo!")
                infoFinish.PageText = BaseApp.GetStringFormat("L'operazione di backup è terminata senza problemi.{0}Il file si trova nella cartella specificata sul server oppure nel percorso predefinito.", Environment.NewLine)

            Case enRANUActionStatus.Failed
                infoFinish.PageTitle = BaseApp.GetString("Operazione fallita")
                infoFinish.PageText = BaseApp.GetStringFormat("Si sono verificati uno o più errori che hanno impedito di effettuare il backup.{0}È possibile tornare indietro e riprovare con un altro percorso. Per maggiori informazioni sulla natura dell'errore, consulta il log generato dal software.", Environment.NewLine)

            Case Else
                ' Annullamento: mantiene la finestra aperta
                boResult = False
        End Select
        '.
        Return boResult
    End Function
    Protected Sub OnWizardOpening()
        If (deleOpening IsNot Nothing) Then
            deleOpening.Invoke(Me, EventArgs.Empty)
        End If
    End Sub
    Protected Sub OnWizardClosing()
        If (deleClosing IsNot Nothing) Then
            deleClosing.Invoke(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Passes the name of the current wizard page so the host can choose the matching help content.
    ''' </summary>
    Protected Sub OnWizardHelping()
        If (deleHelping IsNot Nothing) Then
            Dim sName As String = wizMain.Page.Name
            Dim e As New EventArgs(Of String)(sName)
            deleHelping.Invoke(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when a handler sets Cancel; with no handler attached, the backup goes
    ''' ahead.
    ''' </summary>
    Protected Function OnBeforeAction() As Boolean
        Dim boResult As Boolean = True
        If (deleBeforeAction IsNot Nothing) Then
            Dim e As New System.ComponentModel.CancelEventArgs(False)
            deleBeforeAction.Invoke(Me, e)
            boResult = Not (e.Cancel)
        End If
        Return boResult
    End Function
    ''' <summary>
    ''' Reads LastStatus, so it is meaningful only after BackupDatabase has run;
    ''' pagMainFinish_ShowFromNext calls it at that point.
    ''' </summary>
    Protected Sub OnAfterAction()
        If (deleAfterAction IsNot Nothing) Then
            Dim e As New EventArgs(Of enRANUActionStatus)
            e.Value = LastStatus
            deleAfterAction.Invoke(Me, e)
        End If
    End Sub

    '========================================== METODI PRIVATI

    Private Function priCancelWizardIfActivityPlanned() As Boolean
        ' Returns True to keep the wizard on the welcome page. If tasks named 'Backup' exist,
        ' event 1331 asks the user; the answer defaults to Yes when that event is not generated.
        ' Yes deletes each task and stops at the first failed delete, returning True. No returns
        ' True. Exceptions are logged and return False, which lets the wizard continue.
        Dim boResult As Boolean = False
        Try

            '------------- Non esiste e non può esistere più di un'istanza
            Dim sCondition As String = " Name = 'Backup' "
            ' The condition string is a filter expression passed to FilterTaskWrappers, matching
            ' on the Name column.
            Dim scheMan As clTaskScheduler = clTaskScheduler.Current
            Dim lstTaskWrappers As IList(Of clTaskWrapper) = scheMan.FilterTaskWrappers(sCondition)
            If (lstTaskWrappers IsNot Nothing) AndAlso (lstTaskWrappers.Count > 0) Then
                '---
                Dim byResult As enMsgBoxResult = enMsgBoxResult.Yes
                If BaseApp.Current.EventMan.Generate(1331) Then
                    byResult = BaseApp.Current.EventMan.Display()
                End If
                '-------------
                If byResult = enMsgBoxResult.Yes Then
                    For Each tempTaskWrapper As clTaskWrapper In lstTaskWrappers
                        If Not (scheMan.DeleteTask(tempTaskWrapper)) Then
                            If BaseApp.Current.EventMan.Generate(1332) Then
                                BaseApp.Current.EventMan.Display()
                            End If
                            '.
                            boResult = True
                            '.
                            Exit For
                        End If
                    Next
                Else
                    boResult = True
                End If
            End If

        Catch ex As Exception
            boResult = False
            '.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boResult
    End Function
    Private Function priMakeRequirementsText() As String
        ' The DirectCast throws if the current connection is not a SqlConnectionStringBuilder. In
        ' that case the exception text becomes the requirements text and the fields are left
        ' unchanged. The Finally block logs the text in every case.
        Dim aBuilder As New StringBuilder(1024)
        Dim sText As String = String.Empty
        Try
            Dim oConnectionStringBuilder As SqlConnectionStringBuilder
            oConnectionStringBuilder = DirectCast(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection, SqlConnectionStringBuilder)
            '-----------------
            Me.sAttachDBFileName = oConnectionStringBuilder.AttachDBFilename
            ' A non-empty AttachDBFilename selects the "BackupReqDesktop" template and clears the
            ' catalog. Otherwise the "BackupReqServer" template is used and the catalog is kept.
            If Not (String.IsNullOrEmpty(sAttachDBFileName)) Then
                Me.sDataSource = oConnectionStringBuilder.DataSource
                Me.sInitialCatalog = String.Empty
                aBuilder.Append(BaseApp.GetStringFormat("BackupReqDesktop", Me.DataSource))
            Else
                Me.sDataSource = oConnectionStringBuilder.DataSource
                Me.sInitialCatalog = oConnectionStringBuilder.InitialCatalog
                aBuilder.Append(BaseApp.GetStringFormat("BackupReqServer", Me.DataSource))
            End If
            '-----------------
            aBuilder.AppendLine()
            aBuilder.Append(BaseApp.GetString("BackupReqDisclaimer"))

        Catch ex As Exception
            aBuilder.Append(ex.ToString)

        Finally
            sText = aBuilder.ToString
            BaseApp.Current.GlobalLogger.AppendLine("Backup", enGlobalLoggerSeverity.Info, sText)

        End Try
        Return sText
    End Function
    Private Function priFillSetHeader(ByVal sFileName As String) As Boolean
        ' Returns True only when the content of an existing file was loaded into grdSetHeader. For
        ' a new file it returns False without calling the engine. The Finally block then sets the
        ' radios: True enables both and selects append. False disables both, forces override and
        ' empties the grid.
        Dim boResult As Boolean = False
        Try
            If Not (IsNewFile) Then
                If (bsHeader Is Nothing) Then
                    '.
                    bsHeader = New BindingSource
                    bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                    bsHeader.DataMember = String.Empty
                    '.
                    grdSetHeader.AutoGenerateColumns = True
                    grdSetHeader.DataSource = bsHeader
                    '.
                    boResult = True
                Else
                    ' The grid is unbound and its rows and columns are cleared first, so
                    ' AutoGenerateColumns rebuilds the columns for the shape of the new content.
                    grdSetHeader.DataSource = Nothing
                    grdSetHeader.Rows.Clear()
                    grdSetHeader.Columns.Clear()
                    '.
                    bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                    bsHeader.DataMember = String.Empty
                    '.
                    grdSetHeader.AutoGenerateColumns = True
                    grdSetHeader.DataSource = bsHeader
                    '.
                    boResult = True
                End If
            End If

        Catch ex As Exception
            ' A failure with a new file or an empty name returns False without an event. Otherwise
            ' the result is the inverse of Generate, so when event 1321 is not generated the file
            ' is still treated as listable.
            If IsNewFile Or String.IsNullOrEmpty(sFileName) Then
                boResult = False
            Else
                boResult = Not (BaseApp.Current.EventMan.Generate(1321, ex, sFileName))
            End If

        Finally
            If boResult Then
                opiSetAppend.Enabled = True
                opiSetOverride.Enabled = True
                opiSetAppend.Checked = True
            Else
                opiSetAppend.Enabled = False
                opiSetOverride.Enabled = False
                opiSetOverride.Checked = True
                grdSetHeader.DataSource = Nothing
                grdSetHeader.Rows.Clear()
                grdSetHeader.Columns.Clear()
            End If
        End Try
        Return boResult
    End Function
    Private Function priCancelWizardIfUserChooseNo() As Boolean
        ' Returns True to cancel the backup. The checks run in order: an empty device asks via
        ' event 1430, overriding an existing file asks via event 1410, then the host's
        ' BeforeAction runs. Each check runs only if the earlier ones did not cancel. A check
        ' whose event is not generated does not cancel.
        Dim boResult As Boolean = False
        If String.IsNullOrEmpty(SetDevice) Then
            If BaseApp.Current.EventMan.Generate(1430) Then
                boResult = (BaseApp.Current.EventMan.Display <> enMsgBoxResult.Yes)
            End If
        End If
        If Not (boResult) And Not (IsNewFile) And opiSetOverride.Checked Then
            If BaseApp.Current.EventMan.Generate(1410) Then
                boResult = (BaseApp.Current.EventMan.Display <> enMsgBoxResult.Yes)
            End If
        End If
        If Not (boResult) Then
            boResult = Not (OnBeforeAction())
        End If
        Return boResult
    End Function

    '========================================== WIZARD ON PAGE CHANGING

    Private Sub pagMainWelcome_CloseFromNext(ByVal sender As System.Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagMainWelcome.CloseFromNext
        ' Setting e.Page back to the welcome page keeps the wizard from moving forward.
        If priCancelWizardIfActivityPlanned() Then
            e.Page = pagMainWelcome
        End If
    End Sub
    Private Sub pagRequirements_Show(ByVal sender As Object, ByVal e As System.EventArgs) Handles pagRequirements.ShowFromBack, pagRequirements.ShowFromNext
        ' The requirements text is built once and cached; later visits reuse it, and so do the
        ' data source fields.
        If String.IsNullOrEmpty(Requirements) Then
            sRequirements = priMakeRequirementsText()
        End If
        '.
        wizMain.NextEnabled = cheAgreement.Checked
        txtRequirements.Text = Requirements
    End Sub
    Private Sub pagDestination_Show(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagDestination.ShowFromBack, pagDestination.ShowFromNext
        ' On every visit the grid is refreshed from the current SetDevice. When the data source
        ' contains "(LocalDB)", the Default button is disabled and Next requires a non-empty path.
        Dim boIsDesktopDB As Boolean = Not DataSource.Contains("(LocalDB)")
        '.
        priFillSetHeader(SetDevice)
        If Not (boIsDesktopDB) Then
            buDefault.Enabled = False
            labSetDeviceInfo.Text = BaseApp.GetString("Nome e percorso del file (obbligatorio):")
            wizMain.NextEnabled = Not (String.IsNullOrEmpty(SetDevice))
        End If
    End Sub
    Private Sub pagDestination_CloseFromNext(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagDestination.CloseFromNext
        If priCancelWizardIfUserChooseNo() Then
            e.Page = pagDestination
            Exit Sub
        End If
        ' The wizard stays on this page after a confirmation refusal, and also when BackupDatabase
        ' returns a status other than OK or Failed.
        If BackupDatabase() Then
            e.Page = pagMainFinish
        Else
            e.Page = pagDestination
        End If
    End Sub
    Private Sub pagMainFinish_ShowFromNext(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagMainFinish.ShowFromNext
        ' After a failure, Back stays enabled so the user can retry with another path. Cancel is
        ' disabled in every case.
        If (LastStatus = enRANUActionStatus.OK) Then
            wizMain.BackEnabled = False
        End If
        wizMain.CancelEnabled = False
        '.
        OnAfterAction()
    End Sub
    Private Sub wizMain_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizMain.HelpButtonClicked
        OnWizardHelping()
    End Sub

    '========================================== EVENT HANDLERS

    Private Sub frmWizardBackupDB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        OnWizardClosing()
    End Sub
    Private Sub frmWizardBackupDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        OnWizardOpening()
    End Sub
    Private Sub cheAgreement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheAgreement.CheckedChanged
        wizMain.NextEnabled = cheAgreement.Checked
    End Sub
    Private Sub buBrowseServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBrowseServer.Click
        Dim boIsDesktopDB As Boolean = Not DataSource.Contains("(LocalDB)")

        '.
        Using frm As New frmBrowseServerDirectories(cEngine)
        If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sFile As String = frm.FileName
            ' The check ignores case, so "dump" becomes "dump.bak" while "dump.BAK" stays
            ' "dump.BAK".
            If Not (sFile.EndsWith(".bak", StringComparison.OrdinalIgnoreCase)) Then sFile &= ".bak"
            ' Directory and file name are joined directly; for example "D:\Bak\" and "dump" give
            ' "D:\Bak\dump.bak".
            SetDevice = frm.PathWithoutFileName & sFile
            IsNewFile = frm.IsNewFile
            '---
            If Not priFillSetHeader(SetDevice) Then
                If Not (IsNewFile) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End If
        End Using

        ' Same rule as the destination page: for a "(LocalDB)" source, Next requires a chosen
        ' path.
        If Not (boIsDesktopDB) Then
            wizMain.NextEnabled = Not (String.IsNullOrEmpty(SetDevice))
        End If
    End Sub
    Private Sub buDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDefault.Click
        ' Clearing the path selects the default location. With IsNewFile False, priFillSetHeader
        ' still asks the engine for the content of an empty name. IsNewFile is then set from
        ' whether that listing succeeded.
        Me.SetDevice = String.Empty
        If Not (priFillSetHeader(SetDevice)) Then
            IsNewFile = True
        Else
            IsNewFile = False
        End If
    End Sub

    '========================================== COSTRUTTORI

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        cEngine = New clRANU

        '.
        Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle
        ' Default set name and description come from the engine after InitializeComponent has
        ' created the textboxes.
        Me.txtSetName.Text = cEngine.DefaultSetName
        Me.txtSetDescription.Text = cEngine.DefaultSetDescription

        ' Runs last so that the font fix reaches every control that InitializeComponent created.
        BaseApp.FixDefaultFont(Me.Controls)
    End Sub

End Class
End Namespace
