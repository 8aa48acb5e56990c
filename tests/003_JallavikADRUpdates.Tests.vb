Imports System.Data.SQLite
Imports Jallavik.Framework.Data.Entities.AutoFixer
Imports Jallavik.Framework.Data.Sql
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>003: ADR's SQLite patches brought onto a new main database by the updater's autofixer.</summary>
    Public Class AdrUpdatesTests

        Private Const PRODUCT As String = "Jallavik.ADR.Entities.Migrations.Configuration"

        ''' <summary>
        ''' The updater's autofixer with the patches of 003's assembly, added as its scan of the program folder
        ''' adds those of each updates DLL it finds.
        ''' </summary>
        Private Class AdrAutoFixer
            Inherits clAutoFixerEF

            Public Sub New(cnn As clConnectionManager)
                MyBase.New(cnn)
                Product = AdrUpdatesTests.PRODUCT
                AddPatchType(GetType(Global.Jallavik.ADR.Updates.SQLite.patch_201911291028500_InitialCreate).Assembly)
            End Sub
        End Class

        Private Shared Function Query(file As String, sql As String, ParamArray args() As Object) As List(Of String)
            Dim values As New List(Of String)
            Using cn As New SQLiteConnection("Data Source=" & file)
                cn.Open()
                Using cmd = cn.CreateCommand()
                    cmd.CommandText = sql
                    For i As Integer = 0 To args.Length - 2 Step 2
                        cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
                    Next
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            values.Add(CStr(rd(0)))
                        End While
                    End Using
                End Using
            End Using
            Return values
        End Function

        <Fact>
        Public Sub SQLitePatchesRunInOrderOnANewDatabaseAndOnlyOnce()
            Dim file = AdrEntitiesTests.NewMainDatabase("adrupdates",
                "CREATE TABLE DocRelazioneOnuPerClasse (GUID UNIQUEIDENTIFIER PRIMARY KEY, GUIDP_Doc UNIQUEIDENTIFIER, Ordine TINYINT)")
            Dim cnn = AdrEntitiesTests.MainConnection("adrman-updates", file)
            Dim history = Function() Query(file, "SELECT MigrationId FROM __MigrationHistory WHERE ContextKey = @key ORDER BY rowid", "@key", PRODUCT)

            ' As the legacy update does: the revision check (which lays down __MigrationHistory), then the fix.
            Dim fixer As New AdrAutoFixer(cnn)
            Assert.Equal(0, fixer.RevisionCheck(PRODUCT))
            Assert.True(fixer.RunFix())

            Assert.Equal({"201911291028500_InitialCreate", "202003121651394_Add_DocRelazioneOnuPerClasse_CERDS"}, history().ToArray())
            Assert.Contains("CERDS", Query(file, "SELECT name FROM pragma_table_info('DocRelazioneOnuPerClasse')"))
            Assert.Equal(2, New AdrAutoFixer(cnn).RevisionCheck(PRODUCT))

            ' A second run finds every patch recorded and alters nothing (the ALTER TABLE would fail on the existing column).
            Dim again As New AdrAutoFixer(cnn)
            again.RevisionCheck(PRODUCT)
            Assert.True(again.RunFix())
            Assert.Equal(2, history().Count)
        End Sub

    End Class

End Namespace
