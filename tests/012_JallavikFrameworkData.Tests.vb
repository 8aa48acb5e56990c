' Runs two framework database patches against a SQLite file in the order the autofixer uses: a
' connection manager is set on the patch, then RevisionCheck, RunFix and RevisionApply are called.
' Each test instance starts the application and creates a fraVersione version table and a
' two-column Norma table in its own file. InsertNormePatch inserts two rows inside the transaction
' its base class provides, and the tests check both the commit with the revision recorded once and
' a rollback when the work answers False or a key repeats. NormaColumnsPatch runs a two-batch
' script only while Norma is short of its expected column count.
Imports System.Data.Common
Imports System.Data.SQLite
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 012: the framework's database patches (absPatchSQLOnTransaction, absPatchSQLFixTable) applied to a SQLite
    ''' database as the autofixer applies each patch: connection manager handed in, RevisionCheck, RunFix, RevisionApply.
    ''' </summary>
    Public Class FrameworkDataPatchTests

        Private Const PRODUCT As String = "TST012"

        ''' <summary>
        ''' xUnit creates a new instance for each test, so every test gets its own database file
        ''' from this field.
        ''' </summary>
        Private ReadOnly file As String = IO.Path.Combine(NewTempFolder("fw012"), "patch.sqlite")

        Public Sub New()
            ' fraVersione holds the version records that RevisionApply adds and RevisionCheck
            ' looks for, while Norma starts with two columns.
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Execute("CREATE TABLE fraVersione (ID INTEGER, Primario SMALLINT, Secondario SMALLINT, Revisione SMALLINT, Prodotto TEXT, CI TEXT, DS TEXT, dtCreazione DATETIME)")
            Execute("CREATE TABLE Norma (GUID TEXT PRIMARY KEY, Titolo TEXT)")
        End Sub

        Private Sub Execute(sql As String)
            ' A new connection is opened for each statement, and SQLite creates the file on the
            ' first open.
            Using cn As New SQLiteConnection("Data Source=" & file), cmd As New SQLiteCommand(sql, cn)
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Function Scalar(sql As String) As Object
            Using cn As New SQLiteConnection("Data Source=" & file), cmd As New SQLiteCommand(sql, cn)
                cn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>The connection manager the autofixer hands to each patch, on the test's database.</summary>
        Private Function ConnectionManager() As clConnectionManager
            ' The GUID suffix gives each call a manager name of its own, which is then pointed at
            ' this test's file as SQLite.
            Dim cm As clConnectionManager = BaseApp.Current.ConnectionMan("fw012_" & Guid.NewGuid().ToString("N"))
            cm.DatabaseType = enDBMSTypes.SQLite
            cm.MyConnection.ConnectionString = "Data Source=" & file
            Return cm
        End Function

        <Fact>
        Public Sub TransactionPatchCommitsItsRowsAndIsRecordedOnce()
            Dim patch As New InsertNormePatch With {.ConnectionMan = ConnectionManager(), .Result = True}

            ' Before running, no record for revision 12 exists, so the check answers False.
            Assert.False(patch.RevisionCheck())
            Assert.True(patch.RunFix())
            Assert.True(patch.RevisionApply())

            ' Both inserts were committed, and exactly one version row exists for ID 12 and
            ' product TST012.
            Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM Norma")))
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM fraVersione WHERE ID = 12 AND Prodotto = 'TST012'")))
            ' After RevisionApply, the check finds the record.
            Assert.True(patch.RevisionCheck())
        End Sub

        <Fact>
        Public Sub TransactionPatchThatFailsLeavesTheDatabaseAsItWas()
            ' The work answers False after its inserts: all of them are rolled back.
            Dim patch As New InsertNormePatch With {.ConnectionMan = ConnectionManager(), .Result = False}
            Assert.False(patch.RunFix())
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Norma")))

            ' A statement that fails midway (the second insert repeats the key) rolls back the first one too.
            Dim broken As New InsertNormePatch With {.ConnectionMan = ConnectionManager(), .Result = True, .SecondGuid = InsertNormePatch.FirstGuid}
            Assert.False(broken.RunFix())
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Norma")))
        End Sub

        <Fact>
        Public Sub FixTablePatchAddsTheMissingColumnsOnlyWhenTheTableIsShort()
            Dim patch As New NormaColumnsPatch With {.ConnectionMan = ConnectionManager()}

            ' Norma has 2 columns, fewer than the expected 4, so the script runs and adds NormeA
            ' and NormeC: 2 + 2 = 4.
            Assert.True(patch.RunFix())
            Assert.Equal(4L, CLng(Scalar("SELECT COUNT(*) FROM pragma_table_info('Norma')")))
            ' One step, done: the script's two batches leave the patch's own count alone.
            Assert.Equal({1, 1}, {patch.ItemCurrent, patch.ItemCount})

            ' The table now has its columns: the script (which would fail on a second ALTER) is not run again.
            Assert.True(patch.RunFix())
            Assert.Equal(4L, CLng(Scalar("SELECT COUNT(*) FROM pragma_table_info('Norma')")))
        End Sub

    End Class

    ''' <summary>A patch of the machinery program's kind: inserts two norms inside the autofixer's transaction.</summary>
    <AutoFix(12, "Test 012 - Norme", False, "TST012", True)>
    Public Class InsertNormePatch
        Inherits absPatchSQLOnTransaction

        ''' <summary>
        ''' Shared so the broken case can set SecondGuid to this same value and cause a primary key
        ''' clash on the second insert.
        ''' </summary>
        Public Shared ReadOnly FirstGuid As String = "6F2C1E4A-0000-4000-8000-000000000001"

        ''' <summary>
        ''' The answer given after both inserts; False makes RunFix fail, and the inserts are rolled
        ''' back.
        ''' </summary>
        Public Property Result As Boolean
        Public Property SecondGuid As String = "6F2C1E4A-0000-4000-8000-000000000002"

        Public Overrides ReadOnly Property CI As String
            Get
                Return "Test 012 - Norme"
            End Get
        End Property

        Public Overrides ReadOnly Property DS As String
            Get
                Return CI
            End Get
        End Property

        Public Overrides ReadOnly Property ID As Integer
            Get
                Return 12
            End Get
        End Property

        Public Overrides ReadOnly Property Prodotto As String
            Get
                Return "TST012"
            End Get
        End Property

        ''' <summary>
        ''' Index 1 answers 4, and every other index answers 0.
        ''' </summary>
        Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
            Get
                Return If(byIndice = 1, CByte(4), CByte(0))
            End Get
        End Property

        ''' <summary>
        ''' Runs inside the transaction the base class opened, and each command is bound to it
        ''' explicitly so its insert is rolled back with the rest.
        ''' </summary>
        Protected Overrides Function proRunFixOnTransaction(transTransaction As DbTransaction, factory As DataToolsFactory) As Boolean
            For Each sGuid As String In {FirstGuid, SecondGuid}
                ' CurrentCommand holds the statement about to run, and it is set before each
                ' command is built.
                CurrentCommand = "INSERT INTO Norma (GUID, Titolo) VALUES (@GUID, @Titolo)"
                Using cmd As DbCommand = factory.Activate(Of DbCommand)(CurrentCommand, transTransaction.Connection)
                    cmd.Transaction = transTransaction
                    cmd.Parameters.Add(factory.Activate(Of DbParameter)("@GUID", sGuid))
                    cmd.Parameters.Add(factory.Activate(Of DbParameter)("@Titolo", "Norma " & sGuid))
                    ' TotInsert adds the row count each insert reports, 1 each, so it reaches 2
                    ' when both succeed.
                    TotInsert += cmd.ExecuteNonQuery()
                End Using
            Next
            ' Reached only after both inserts; a repeated key makes the second ExecuteNonQuery
            ' throw first, and the test expects RunFix to answer False.
            Return Result
        End Function
    End Class

    ''' <summary>A table-size patch: Norma must have four columns; the script adds the two it lacks.</summary>
    <AutoFix(13, "Test 012 - Colonne Norma", False, "TST012", True)>
    Public Class NormaColumnsPatch
        Inherits absPatchSQLFixTable

        Public Overrides ReadOnly Property TableName As String
            Get
                Return "Norma"
            End Get
        End Property

        ''' <summary>
        ''' The table's current column count is compared with this value to decide whether the
        ''' script runs.
        ''' </summary>
        Public Overrides ReadOnly Property ExpectedColumns As Integer
            Get
                Return 4
            End Get
        End Property

        Public Overrides ReadOnly Property SQLFileName As String
            Get
                Return "UPD000013.SQL"
            End Get
        End Property

        ''' <summary>The patch's script, as a patch assembly ships it.</summary>
        Protected Overrides Function proOpenScript(sFileName As String) As IO.Stream
            ' Two ALTER statements separated by a GO line form two batches, each adding one
            ' column, and neither batch changes the patch's item count of one.
            Return New IO.MemoryStream(Text.Encoding.UTF8.GetBytes("ALTER TABLE Norma ADD COLUMN NormeA TEXT" & vbCrLf & "GO" & vbCrLf & "ALTER TABLE Norma ADD COLUMN NormeC TEXT" & vbCrLf))
        End Function

        Public Overrides ReadOnly Property CI As String
            Get
                Return "Test 012 - Colonne Norma"
            End Get
        End Property

        Public Overrides ReadOnly Property DS As String
            Get
                Return CI
            End Get
        End Property

        Public Overrides ReadOnly Property ID As Integer
            Get
                Return 13
            End Get
        End Property

        Public Overrides ReadOnly Property Prodotto As String
            Get
                Return "TST012"
            End Get
        End Property

        Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
            Get
                Return If(byIndice = 1, CByte(4), CByte(0))
            End Get
        End Property
    End Class

End Namespace
