Imports Xunit
Imports Jallavik.Macchine.Core.Files.Sharing

Namespace Jallavik.Tests

    ''' <summary>The machinery program's file-sharing profiles, saved by their window and read by the next start.</summary>
    Public Class MachineSharingProfilesTests

        ''' <summary>
        ''' Behind the licence check, a profile saved through Strumenti > Profili di condivisione file (Nuovo, OK) lets the
        ''' next start (the program anew, in an application domain of its own, on the same database) pass its global
        ''' settings, and that start's file-sharing manager holds the profile.
        ''' </summary>
        <Fact>
        Public Sub AProfileSavedByTheWindowIsLoadedByTheNextStart()
            Dim seen As String() = RunBehindTheCheck(Of FileSharingRun, String())("tSharingProfiles", False,
                Function(run, cs, g)
                    run.AddProfile(cs, "ftp.officina.local")
                    Dim domain As AppDomain = AppDomain.CreateDomain("tSharingProfiles2", Nothing, AppDomain.CurrentDomain.SetupInformation)
                    Return CType(domain.CreateInstanceAndUnwrap(GetType(SharingProfilesRun).Assembly.FullName, GetType(SharingProfilesRun).FullName), SharingProfilesRun).StartAndReadProfiles(cs)
                End Function)
            Assert.Equal({"File Sharing 1|1|ftp.officina.local"}, seen)
        End Sub
    End Class

    ''' <summary>Starts the program behind the licence check and reads the profiles its start loaded.</summary>
    Public Class SharingProfilesRun
        Inherits MachineProgramRun

        ''' <summary>The start steps on that database; returns the file-sharing manager's profiles (name|type|server).</summary>
        Public Function StartAndReadProfiles(ByVal sConnection As String) As String()
            StartBehindTheCheck(sConnection)
            Return clFileSharingConnectionManager.ProfileDataset.Tables("Profiles").Rows.Cast(Of DataRow)().Select(Function(r) String.Format("{0}|{1}|{2}", r("CI"), r("ProfileType"), r("Server"))).ToArray()
        End Function
    End Class

End Namespace
