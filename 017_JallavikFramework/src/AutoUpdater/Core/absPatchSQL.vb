' Used by the autofixers of this part
' (clAutoFixer, clAutoFixerEF) and the database patches of the update parts that inherit it.
Imports System.Data.Common
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' One database patch. The autofixer asks RevisionCheck whether the patch is recorded in
    ''' fraVersione, runs RunFix when it is not and records it with RevisionApply. RunScript and
    ''' RunCommand run SQL on the autofixer's connection.
    ''' </summary>
    Public MustInherit Class absPatchSQL

        ''' <summary>Index of Version: major, minor and revision (the fraVersione columns Primario, Secondario, Revisione).</summary>
        Public Enum VersionNumbers As Byte
            Maggiore = 1
            Minore = 2
            Revisione = 3
        End Enum

        Protected ReadOnly Events As New System.ComponentModel.EventHandlerList()

#Region "Patch identity"

        Public MustOverride ReadOnly Property CI As String
        Public MustOverride ReadOnly Property DS As String
        Public MustOverride ReadOnly Property ID As Integer
        Public MustOverride ReadOnly Property Prodotto As String
        Default Public MustOverride ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Public MustOverride Function RunFix() As Boolean

        ''' <summary>Version as text, such as "7.1.0".</summary>
        Public Overridable ReadOnly Property VersionDS As String
            Get
                Return String.Format("{0}.{1}.{2}", Version(VersionNumbers.Maggiore), Version(VersionNumbers.Minore), Version(VersionNumbers.Revisione))
            End Get
        End Property

        ''' <summary>The lowest program version the patched database needs.</summary>
        Public Overridable ReadOnly Property MinVersion(ByVal byIndice As Byte) As Byte
            Get
                Return Version(byIndice)
            End Get
        End Property

        ''' <summary>True when the running program is at least MinVersion.</summary>
        Public Overridable ReadOnly Property IsCompatible As Boolean
            Get
                Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Me.GetType().Assembly)
                Dim v As Version = asm.GetName().Version
                Dim needed As New Version(MinVersion(VersionNumbers.Maggiore), MinVersion(VersionNumbers.Minore), MinVersion(VersionNumbers.Revisione))
                Return New Version(v.Major, v.Minor, Math.Max(0, v.Build)) >= needed
            End Get
        End Property

#End Region

#Region "Connection"

        Private cConnectionMan As clConnectionManager
        Private sConnectionString As String

        ''' <summary>The connection manager of the autofixer running the patch.</summary>
        Public Overridable Property ConnectionMan As clConnectionManager
            Get
                Return cConnectionMan
            End Get
            Set(value As clConnectionManager)
                cConnectionMan = value
            End Set
        End Property

        ''' <summary>The connection string the patch works on: the one given, else the manager's "Autofixer" connection.</summary>
        Public Overridable Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(sConnectionString) AndAlso cConnectionMan IsNot Nothing Then
                    Return cConnectionMan.MyConnection("Autofixer").ConnectionString
                End If
                Return sConnectionString
            End Get
            Set(value As String)
                sConnectionString = value
            End Set
        End Property

        Protected Overridable ReadOnly Property DatabaseType As enDBMSTypes
            Get
                Return If(cConnectionMan Is Nothing, enDBMSTypes.SQLClient, cConnectionMan.DatabaseType)
            End Get
        End Property

        Protected ReadOnly Property Factory As DataToolsFactory
            Get
                Return DataToolsFactory.Current(DatabaseType)
            End Get
        End Property

        ''' <summary>The statement being run (for logs and for patches that build their own commands).</summary>
        Protected Property CurrentCommand As String

#End Region

#Region "Progress"

        Private byProgress As Byte
        Private iItemCount As Integer
        Private iItemCurrent As Integer

        Public Custom Event eProgressChanged As EventHandler(Of EventArgs)
            AddHandler(value As EventHandler(Of EventArgs))
                Events.AddHandler("eProgressChanged", value)
            End AddHandler
            RemoveHandler(value As EventHandler(Of EventArgs))
                Events.RemoveHandler("eProgressChanged", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim dele As EventHandler(Of EventArgs) = CType(Events("eProgressChanged"), EventHandler(Of EventArgs))
                If dele IsNot Nothing Then dele.Invoke(sender, e)
            End RaiseEvent
        End Event

        Protected Overridable Sub OnProgressChanged()
            RaiseEvent eProgressChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Percent done (0 to 100).</summary>
        Public Overridable Property Progress As Byte
            Get
                Return byProgress
            End Get
            Set(value As Byte)
                If value > 100 OrElse value = byProgress Then Return
                byProgress = value
                OnProgressChanged()
            End Set
        End Property

        ''' <summary>Number of steps of the patch; setting it restarts the progress.</summary>
        Public Overridable Property ItemCount As Integer
            Get
                Return iItemCount
            End Get
            Set(value As Integer)
                iItemCount = value
                iItemCurrent = 0
                Progress = 0
            End Set
        End Property

        ''' <summary>Step being done; Progress follows ItemCurrent / ItemCount.</summary>
        Public Overridable Property ItemCurrent As Integer
            Get
                Return iItemCurrent
            End Get
            Set(value As Integer)
                iItemCurrent = value
                If iItemCount > 0 Then Progress = CByte(Math.Max(0, Math.Min(100, value * 100 \ iItemCount)))
            End Set
        End Property

#End Region

#Region "Revision table"

        ''' <summary>True when fraVersione already records this patch for its product.</summary>
        Public Overridable Function RevisionCheck() As Boolean
            Using cn As DbConnection = Factory.Activate(Of DbConnection)(ConnectionString)
                cn.Open()
                Using cmd As DbCommand = Factory.Activate(Of DbCommand)(" SELECT COUNT(ID) FROM fraVersione WHERE Prodotto = @Prodotto AND ID = @ID ", cn)
                    cmd.Parameters.Add(Factory.Activate(Of DbParameter)("@Prodotto", Prodotto))
                    cmd.Parameters.Add(Factory.Activate(Of DbParameter)("@ID", ID))
                    Return CInt(cmd.ExecuteScalar()) > 0
                End Using
            End Using
        End Function

        ''' <summary>Records the patch in fraVersione.</summary>
        Public Overridable Function RevisionApply() As Boolean
            Return RunCommand(" INSERT INTO fraVersione (ID, Primario, Secondario, Revisione, Prodotto, CI, DS, dtCreazione) " &
                              " VALUES (@ID, @Primario, @Secondario, @Revisione, @Prodotto, @CI, @DS, @dtCreazione) ",
                              "@ID", ID, "@Primario", CShort(Version(VersionNumbers.Maggiore)), "@Secondario", CShort(Version(VersionNumbers.Minore)), "@Revisione", CShort(Version(VersionNumbers.Revisione)),
                              "@Prodotto", Prodotto, "@CI", CI, "@DS", DS, "@dtCreazione", DateTime.Now) = 1
        End Function

#End Region

#Region "Running SQL"

        ''' <summary>Runs one statement; args are pairs of parameter name and value. Returns the rows touched.</summary>
        Public Overridable Function RunCommand(ByVal sSQL As String, ByVal ParamArray args() As Object) As Integer
            CurrentCommand = sSQL
            Using cn As DbConnection = Factory.Activate(Of DbConnection)(ConnectionString)
                cn.Open()
                Using cmd As DbCommand = Factory.Activate(Of DbCommand)(sSQL, cn)
                    If args IsNot Nothing Then
                        For i As Integer = 0 To args.Length - 2 Step 2
                            cmd.Parameters.Add(Factory.Activate(Of DbParameter)(CStr(args(i)), If(args(i + 1), DBNull.Value)))
                        Next
                    End If
                    Return proRunCommand(cn, cmd)
                End Using
            End Using
        End Function

        ''' <summary>True when the table has at least iExpectedColumns columns (read from the schema, no row is read).</summary>
        Protected Overridable Function proCheckTableStructureFromDatabase(ByVal sTableName As String, ByVal iExpectedColumns As Integer) As Boolean
            Using cn As DbConnection = Factory.Activate(Of DbConnection)(ConnectionString)
                cn.Open()
                Using cmd As DbCommand = Factory.Activate(Of DbCommand)("SELECT * FROM " & sTableName & " WHERE 1 = 0", cn)
                    Using rd As DbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                        Return rd.FieldCount >= iExpectedColumns
                    End Using
                End Using
            End Using
        End Function

        Protected Overridable Function proRunCommand(ByVal cn As DbConnection, ByVal cmd As DbCommand) As Integer
            Return cmd.ExecuteNonQuery()
        End Function

        ''' <summary>Work of a patch that runs inside the script's transaction; the default does nothing more.</summary>
        Protected Overridable Function proRunFixOnTransaction(ByVal transTransaction As DbTransaction) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Runs a SQL script shipped with the patch (a resource of the patch's assembly whose name ends
        ''' with sFileName, or a file of that name in the program folder), batch by batch ("GO" lines),
        ''' in one transaction. The patch's own ItemCount and ItemCurrent are left as the patch set them.
        ''' </summary>
        Public Overridable Function RunScript(ByVal sFileName As String) As Boolean
            Dim sScript As String = proReadScript(sFileName)
            If sScript Is Nothing Then Return False
            Return proRunBatches(sScript)
        End Function

        ''' <summary>Like RunScript, for a ZIP that holds the scripts: each entry runs in name order.</summary>
        Public Overridable Function RunCompressedZipScript(ByVal sFileName As String) As Boolean
            Using s As Stream = proOpenScript(sFileName)
                If s Is Nothing Then Return False
                Dim scripts As New SortedList(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using zin As New ZipInputStream(s)
                    Dim entry As ZipEntry = zin.GetNextEntry()
                    While entry IsNot Nothing
                        If entry.IsFile Then
                            Using sr As New StreamReader(zin, System.Text.Encoding.UTF8, True, 4096, True)
                                scripts(entry.Name) = sr.ReadToEnd()
                            End Using
                        End If
                        entry = zin.GetNextEntry()
                    End While
                End Using
                For Each sScript As String In scripts.Values
                    If Not proRunBatches(sScript) Then Return False
                Next
                Return True
            End Using
        End Function

        Protected Overridable Function proOpenScript(ByVal sFileName As String) As Stream
            Dim asm As Assembly = Me.GetType().Assembly
            For Each sName As String In asm.GetManifestResourceNames()
                If sName.EndsWith(sFileName, StringComparison.OrdinalIgnoreCase) Then Return asm.GetManifestResourceStream(sName)
            Next
            Dim sPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sFileName)
            If File.Exists(sPath) Then Return File.OpenRead(sPath)
            Return Nothing
        End Function

        Protected Overridable Function proReadScript(ByVal sFileName As String) As String
            Using s As Stream = proOpenScript(sFileName)
                If s Is Nothing Then Return Nothing
                Using sr As New StreamReader(s, System.Text.Encoding.UTF8, True)
                    Return sr.ReadToEnd()
                End Using
            End Using
        End Function

        Protected Overridable Function proRunBatches(ByVal sScript As String) As Boolean
            Dim batches As String() = Regex.Split(sScript, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Using cn As DbConnection = Factory.Activate(Of DbConnection)(ConnectionString)
                cn.Open()
                Using trans As DbTransaction = cn.BeginTransaction()
                    For Each sBatch As String In batches
                        If sBatch.Trim().Length > 0 Then
                            CurrentCommand = sBatch
                            Using cmd As DbCommand = Factory.Activate(Of DbCommand)(sBatch, cn)
                                cmd.Transaction = trans
                                proRunCommand(cn, cmd)
                            End Using
                        End If
                    Next
                    If Not proRunFixOnTransaction(trans) Then
                        trans.Rollback()
                        Return False
                    End If
                    trans.Commit()
                End Using
            End Using
            Return True
        End Function

#End Region

    End Class

End Namespace
