' Builds a SQLite main database with only the tables the ADR patches touch, runs the autofixer's
' revision check and fix against it, and checks the recorded migrations, new columns and seeded
' rows. Query reads the file directly, outside the connection manager, so each assertion sees what
' was committed. A second fixer run then has to leave the history and the seeded rows unchanged.
Imports System.Data.SQLite
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities.AutoFixer
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>003: ADR's SQLite patches brought onto a new main database by the updater's autofixer.</summary>
    Public Class AdrUpdatesTests

        ''' <summary>
        ''' Serves both as the ContextKey filter on __MigrationHistory and as the product passed to
        ''' RevisionCheck, so the two always refer to the same history rows.
        ''' </summary>
        Private Const PRODUCT As String = "Jallavik.ADR.Entities.Migrations.Configuration"
        ''' <summary>
        ''' Key of the fraBLOB row placed in the locale data set, then looked up in the database
        ''' once patch 2 has copied it.
        ''' </summary>
        Private Shared ReadOnly BlobGuid As New Guid("b4fd940d-7725-ed49-ab19-47c24cdcc71e")

        Private Shared Function Query(file As String, sql As String, ParamArray args() As Object) As List(Of String)
            Dim values As New List(Of String)
            ' binaryguid=False matches the string MainConnection sets, so GUID columns and GUID
            ' parameters are compared as the same text.
            Using cn As New SQLiteConnection("Data Source=" & file & ";binaryguid=False")
                cn.Open()
                Using cmd = cn.CreateCommand()
                    cmd.CommandText = sql
                    ' Arguments come as name/value pairs: {"@key", PRODUCT} gives Length 2, so
                    ' only i = 0 runs. A lone trailing name gets no value.
                    For i As Integer = 0 To args.Length - 2 Step 2
                        cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
                    Next
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            ' Only the first column is kept, as text; a NULL comes back as an
                            ' empty string.
                            values.Add(Convert.ToString(rd(0)))
                        End While
                    End Using
                End Using
            End Using
            Return values
        End Function

        <Fact>
        Public Sub SQLitePatchesRunInOrderOnANewDatabaseAndOnlyOnce()
            Dim file = AdrEntitiesTests.NewMainDatabase("adrupdates",
                "CREATE TABLE DocRelazioneOnuPerClasse (GUID UNIQUEIDENTIFIER PRIMARY KEY, GUIDP_Doc UNIQUEIDENTIFIER, Ordine TINYINT)",
                "CREATE TABLE Consulente (GUID UNIQUEIDENTIFIER PRIMARY KEY, Nome TEXT)",
                "CREATE TABLE DocProcedura (GUID UNIQUEIDENTIFIER PRIMARY KEY, DS TEXT)",
                "CREATE TABLE fraBLOB (GUID UNIQUEIDENTIFIER PRIMARY KEY, DS TEXT)",
                "CREATE TABLE TipoContenitore (GUID UNIQUEIDENTIFIER PRIMARY KEY, Stato CHAR(3), ID INTEGER, DS TEXT, Note TEXT, Tipo TEXT, GUID_TipoUM UNIQUEIDENTIFIER, Localizzazione TEXT)",
                "CREATE TABLE TipoVeicolo (GUID UNIQUEIDENTIFIER PRIMARY KEY, Stato CHAR(3), ID INTEGER, DS TEXT, Localizzazione TEXT)")
            Dim cnn = AdrEntitiesTests.MainConnection("adrman-updates", file)
            ' Re-runs the query on each call; ORDER BY rowid lists migrations in the order they
            ' were recorded.
            Dim history = Function() Query(file, "SELECT MigrationId FROM __MigrationHistory WHERE ContextKey = @key ORDER BY rowid", "@key", PRODUCT)

            ' Patch 2 copies the program's own fraBLOB row (from its local data set) into the database.
            Dim locale As DataSet = BaseApp.Current.LocaleDataSet
            Dim blob As New DataTable("fraBLOB")
            blob.Columns.Add("GUID", GetType(Guid))
            blob.Columns.Add("DS", GetType(String))
            blob.PrimaryKey = {blob.Columns("GUID")}
            blob.Rows.Add(BlobGuid, "logo")
            ' The locale data set is shared by the running application, and Tables.Add rejects a
            ' second table with the same name.
            locale.Tables.Add(blob)
            Try
                ' As the legacy update does: the revision check (which lays down __MigrationHistory), then the
                ' fix, which reads the patches of the updates DLLs in the program folder.
                Dim fixer As New clAutoFixerEF(cnn)
                ' On the new database no migration of this product is recorded yet, so the check
                ' is expected to return 0.
                Assert.Equal(0, fixer.RevisionCheck(PRODUCT))
                Assert.True(fixer.RunFix())
            Finally
                ' Removed even if the fix throws, so later tests never see this table.
                locale.Tables.Remove(blob)
            End Try

            Assert.Equal({"201911291028500_InitialCreate", "201912061523391_Add_Consulente_Titolo_DocProcedura_Note_Columns",
                          "202003121651394_Add_DocRelazioneOnuPerClasse_CERDS", "202207060816025_3216_Seed", "202212300958307_3238_Seed"}, history().ToArray())
            Assert.Contains("Titolo", Query(file, "SELECT name FROM pragma_table_info('Consulente')"))
            Assert.Contains("Note", Query(file, "SELECT name FROM pragma_table_info('DocProcedura')"))
            Assert.Contains("CERDS", Query(file, "SELECT name FROM pragma_table_info('DocRelazioneOnuPerClasse')"))
            Assert.Equal({"logo"}, Query(file, "SELECT DS FROM fraBLOB WHERE GUID = @g", "@g", BlobGuid).ToArray())
            Assert.Equal({"16", "17", "18", "30", "31"}, Query(file, "SELECT ID FROM TipoContenitore ORDER BY ID").ToArray())
            Assert.Equal({"(ADR 2023)"}, Query(file, "SELECT Note FROM TipoContenitore WHERE GUID = @g", "@g", New Guid("ffb9b86e-5c88-4fc9-b381-b9f80e3e66a4")).ToArray())
            Assert.Equal({"Container cisterna extra-large"}, Query(file, "SELECT DS FROM TipoVeicolo WHERE ID = 24").ToArray())
            ' A fresh fixer counts the five recorded migrations.
            Assert.Equal(5, New clAutoFixerEF(cnn).RevisionCheck(PRODUCT))

            ' A second run finds every patch recorded and alters nothing (the ALTER TABLE and the INSERTs would fail).
            Dim again As New clAutoFixerEF(cnn)
            again.RevisionCheck(PRODUCT)
            Assert.True(again.RunFix())
            Assert.Equal(5, history().Count)
            ' Still five rows, so the second run inserted no seed rows again.
            Assert.Equal(5, Query(file, "SELECT ID FROM TipoContenitore").Count)
        End Sub

    End Class

End Namespace
