Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>Tests of 005 JallavikMacchineCore: the machinery program's start (login through UserMan), its
    ''' risk estimate codes and its log settings window.</summary>
    Public Class MacchineCoreTests

        ''' <summary>A user row of the Utente table, as the login window lists them.</summary>
        Private Shared Function NewUserRow(ds As cemfuDataSet, sCI As String, byRole As enRuoliUtente) As cemfuDataSet.UtenteRow
            Dim row As cemfuDataSet.UtenteRow = ds.Utente.NewUtenteRow()
            row.GUID = Guid.NewGuid()
            row("CI") = sCI
            row("Nominativo") = sCI.ToUpperInvariant()
            row("Privilegio") = CByte(byRole)
            row("Stato") = "CRE"
            ds.Utente.AddUtenteRow(row)
            Return row
        End Function

        ''' <summary>
        ''' Login loads the chosen user from its row (UserMan.LoadSelectedUserFromDataRow): the user's fields and
        ''' role, and the authorizations that UserMan saved on the user's authorization row, come back as the
        ''' logged user; a row whose authorizations can't be read gives no user and the error 9604.
        ''' </summary>
        <Fact>
        Public Sub LoginLoadsTheUserThatUserManSavedAndRefusesAnUnreadableOne()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New cemfuDataSet()
            Dim um As New UserMan With {.DataSource = ds}

            ' A user is saved with the role and fields of its row, as the program does after a login.
            Dim rowRossi As cemfuDataSet.UtenteRow = NewUserRow(ds, "mrossi", enRuoliUtente.Tecnico)
            Dim cRossi As New clUtente()
            Assert.True(cRossi.Sync(CType(rowRossi, DataRow), "CI", "Nominativo", "Privilegio", "Stato"))
            Dim rowAut As cemfuDataSet.UtenteAutorizzazioneRow = Nothing
            Assert.True(um.SaveSelectedUserAuthorizationsToDataRow(cRossi, rowAut))
            Assert.Equal(rowRossi.GUID, rowAut.GUIDP_Utente)

            Dim cLogged As clUtente = Nothing
            Assert.True(um.LoadSelectedUserFromDataRow(rowRossi, cLogged))
            Assert.Equal(rowRossi.GUID, cLogged.UserGUID)
            Assert.Equal(enRuoliUtente.Tecnico, cLogged.Ruolo)
            Assert.Equal("MROSSI", CStr(cLogged.Campi("Nominativo", String.Empty)))
            Assert.False(cLogged.CanAskElevation)
            Assert.Equal(0, um.LastError)

            ' A user whose authorization row holds no saved authorizations is refused.
            Dim rowBianchi As cemfuDataSet.UtenteRow = NewUserRow(ds, "lbianchi", enRuoliUtente.Utente)
            Dim rowBad As cemfuDataSet.UtenteAutorizzazioneRow = ds.UtenteAutorizzazione.NewUtenteAutorizzazioneRow()
            rowBad.GUID = Guid.NewGuid()
            rowBad.GUIDP_Utente = rowBianchi.GUID
            rowBad.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo
            rowBad.Autorizzazione = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("not a list of authorizations"))
            ds.UtenteAutorizzazione.AddUtenteAutorizzazioneRow(rowBad)
            Dim cRefused As clUtente = Nothing
            Assert.False(um.LoadSelectedUserFromDataRow(rowBianchi, cRefused))
            Assert.Null(cRefused)
            Assert.Equal(9604, um.LastError)
        End Sub

        ''' <summary>
        ''' A stored estimate code with fewer than five values (a version-0 code holds only its targets) is read
        ''' and written out with the values it has; the missing ones read as 0, or ND in the text.
        ''' </summary>
        <Fact>
        Public Sub EstimateCodeWithFewerValuesIsReadAndFormatted()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim cTargets As New Jallavik.Macchine.Core.UI.clStimaParser("!!P")
            Assert.True(cTargets.flPersone)
            Assert.Equal(0, cTargets.GValue)

            Dim cTwo As New Jallavik.Macchine.Core.UI.clStimaParser("A!!&03&04")
            Assert.True(cTwo.flAmbiente)
            Assert.Equal(3, cTwo.GValue)
            Assert.Equal(4, cTwo.FValue)
            Assert.Equal(0, cTwo.RValue)
            Dim sText As String = cTwo.ToStringExternal("A!!&03&04", 1)
            Assert.Contains("G(03)", sText)
            Assert.Contains("F(04)", sText)
            Assert.Contains("R(ND)", sText)

            Dim cWaste As New Jallavik.Macchine.Core.UI.clCALVIVANStimaParser("AB!&04&02")
            Assert.True(cWaste.flBeni)
            Assert.Equal(2, cWaste.FValue)
            Assert.Equal(0, cWaste.RValue)
            Assert.Contains("R(ND)", cWaste.ToStringExternal("AB!&04&02", 1))
        End Sub

        ''' <summary>The RTF card writes a risk estimate stored in the newer code (SRv3) with the values it holds.</summary>
        <Fact>
        Public Sub RtfCardWritesTheValuesOfANewerEstimateCode()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMEstimateRtf", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As EstimateRtfRun = CType(domain.CreateInstanceAndUnwrap(GetType(EstimateRtfRun).Assembly.FullName, GetType(EstimateRtfRun).FullName), EstimateRtfRun)
                Dim sText As String = run.InitialEstimate("SRv3;P01;03;05;03;03;11;00;00;//")
                Assert.Contains("Se(03) | Fr(05) + Pr(03) + Av(03) = Cl(11)", sText)
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub

        ''' <summary>A download on a profile that asks for credentials goes with the user name and password its handler gives.</summary>
        <Fact>
        Public Sub ADownloadGoesWithTheCredentialsTheHandlerGives()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim cProfile As New Jallavik.Macchine.Core.Files.Sharing.clFileSharingProfile With {
                .Protocol = Jallavik.Macchine.Core.Files.Sharing.enProtocol.FtpDownload,
                .Login = Jallavik.Macchine.Core.Files.Sharing.enLoginType.CredentialsRequired}
            Dim rlAdded As MyDownloader.Core.ResourceLocation = Nothing
            Dim hAdded As EventHandler(Of MyDownloader.Core.DownloaderEventArgs) = Sub(s, e) rlAdded = e.Downloader.ResourceLocation
            AddHandler MyDownloader.Core.DownloadManager.Instance.DownloadAdded, hAdded
            Try
                Assert.True(cProfile.AppendDownload(Guid.NewGuid(), IO.Path.GetTempFileName(), "ftp://127.0.0.1:1/cartelli.zip",
                    Sub(s, e)
                        e.UserName = "mrossi"
                        e.Password = "Officine1"
                    End Sub, Nothing))
            Finally
                RemoveHandler MyDownloader.Core.DownloadManager.Instance.DownloadAdded, hAdded
            End Try
            Assert.Equal("mrossi", rlAdded.Login)
            Assert.Equal("Officine1", rlAdded.Password)
        End Sub

        ''' <summary>
        ''' The log window's settings show the saving that is stored: to a file when the buffer is full, with no
        ''' idle flush (not the defaults that choosing the file destination gives).
        ''' </summary>
        <Fact>
        Public Sub LoggerSettingsShowTheStoredSavingMode()
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            Dim cSettings = BaseApp.Current.GlobalLogger.Settings
            Dim oDestination As Object = cSettings("SaverDestination"), oMode As Object = cSettings("SaverMode")
            cSettings("SaverDestination") = "FILE"
            cSettings("SaverMode") = CByte(Framework.Core.Log.enGlobalLoggerSaverMode.OnBufferFull)
            Try
                Using frm As New Jallavik.Macchine.Core.Log.frmGlobalLoggerSettings()
                    frm.Show()
                    Dim IsChecked = Function(sName As String) CType(frm.Controls.Find(sName, True).Single(), Windows.Forms.RadioButton).Checked
                    Assert.True(IsChecked("opiSaveFile"))
                    Assert.True(IsChecked("opiSaveModeOnBufferFull"))
                    Assert.False(CType(frm.Controls.Find("cheSaveModeIdle", True).Single(), Windows.Forms.CheckBox).Checked)
                End Using
            Finally
                cSettings("SaverDestination") = oDestination
                cSettings("SaverMode") = oMode
            End Try
        End Sub

        ''' <summary>News that finish loading while the home shows another page leave that page shown (no jump to the news).</summary>
        <Theory>
        <InlineData(GetType(Jallavik.Macchine.Core.clHomeGenerator))>
        <InlineData(GetType(Jallavik.Macchine.Core.clHomeGeneratorClassic))>
        Public Sub NewsLoadedWhileAnotherPageIsShownLeaveThatPage(tHome As Type)
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim gen As Jallavik.Macchine.Core.absHomeGenerator = CType(Activator.CreateInstance(tHome), Jallavik.Macchine.Core.absHomeGenerator)
            gen.GetType().GetProperty("TempFile").SetValue(gen, IO.Path.GetTempFileName())
            GetType(Jallavik.Macchine.Core.absHomeGenerator).GetProperty("FavouriteNodes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(gen, New DOL.DHtml.DHtmlParser.DHtmlGeneralParser().Parse("<div></div>")(0), {"content"})
            Dim lisPages As New List(Of Integer)
            AddHandler gen.eRefresh, Sub(i) lisPages.Add(i)
            gen.GoToPage(Jallavik.Macchine.Core.absHomeGenerator.enHomeMenu.Home)
            ' The news thread's work, run here as it ends.
            tHome.GetMethod("priGeneraHTMLNews", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(gen, Nothing)
            Assert.Equal(New Integer() {0}, lisPages.ToArray())
        End Sub

    End Class

    ''' <summary>The machinery program's application, started in a domain of its own, writing a risk row's field as its RTF card does.</summary>
    Public Class EstimateRtfRun
        Inherits MarshalByRefObject

        Public Function InitialEstimate(ByVal sStima As String) As String
            BaseApp.Current(GetType(Jallavik.Macchine.App.CEMApp)).Start(New String() {})
            Dim rowVR As cemfuDataSet.docFTASSchedaVRRow = New cemfuDataSet().docFTASSchedaVR.NewdocFTASSchedaVRRow()
            rowVR.StimaRischioIniziale = sStima
            Return New Jallavik.Macchine.Core.Export.clPreviewRTF().GetVRFields(Jallavik.Macchine.Core.Export.enASFieldTypes.StimaRischio1, rowVR, False)
        End Function
    End Class

End Namespace
