' Holds the connection settings of the application database: DBMS type, database name and folder,
' and the current connection-string builder. It builds default local and remote connection-string
' builders per DBMS type and caches them. It saves and loads the current connection string and
' type under a per-user registry key. Builders, connections and commands all come from
' DataToolsFactory.Current for the current DatabaseType, so DatabaseType must be set before
' MyConnection or the defaults are read. Changing the type drops MyConnection, and changing the
' database name or path drops the cached defaults for the current type. Connections are checked by
' opening them and running a scalar query, with results reported through BaseApp's event manager
' or logger; the class also locates the database file, copies it to a common folder, exports the
' registry values and lets the user pick a database.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Microsoft.Win32
Imports System.Data.Entity
Imports Jallavik.Framework.App
Imports System.Data.Entity.Infrastructure

Namespace Jallavik.Framework.Data.Sql

  ''' <summary>
  ''' Constructors are Protected Friend, so instances come from derived classes or from code in the
  ''' same assembly; every setting starts empty and is filled lazily by the getters below.
  ''' </summary>
  Public Class clConnectionManager

#Region "PROPERTIES/VARIABLES"

#Region "CONSTANTS"

    ''' <summary>
    ''' Token che identifica la sottocartella di installazione con il DB base.
    ''' </summary>
    Public Const DATA_DIRECTORY_TOKEN As String = "|DataDirectory|\"

    ''' <summary>
    ''' Maschera per definire il percorso assoluto di una chiave di registro.
    ''' </summary>
    Public Const REGISTRY_MASK As String = "HKEY_CURRENT_USER\Software\{0}\{1}"

#End Region '/CONSTANTS

#Region "DbContextFactory"

    ''' <summary>
    ''' Shared by every instance and read only by the DbContextFactory getter, which uses it the
    ''' first time an instance has no factory of its own.
    ''' </summary>
    Private Shared tyDbContextFactoryDefaultType As Type

    ''' <summary>
    ''' Per-instance factory; once created or set, it is returned on every later read.
    ''' </summary>
    Private cDbContextFactory As IDbContextFactory(Of DbContext)

    ''' <summary>
    ''' Tipo del DbContextFactory che sarà creato tramite attivazione forzata alla prima chiamata.
    ''' </summary>
    Public Shared Property DbContextFactoryDefaultType As Type
      Get
        Return tyDbContextFactoryDefaultType
      End Get
      Set(ByVal value As Type)
        tyDbContextFactoryDefaultType = value
      End Set
    End Property

    Public Overridable Property DbContextFactory As IDbContextFactory(Of DbContext)
      Get
        If cDbContextFactory Is Nothing AndAlso DbContextFactoryDefaultType IsNot Nothing Then
          ' The type is created with this manager as its only constructor argument, so it needs a
          ' matching public constructor; the resulting Object is converted to IDbContextFactory(Of
          ' DbContext) on assignment, and a type that does not implement it fails here. While no
          ' default type is set, the getter keeps returning Nothing.
          cDbContextFactory = Activator.CreateInstance(DbContextFactoryDefaultType, Me)
        End If
        Return cDbContextFactory
      End Get
      Protected Set(ByVal value As IDbContextFactory(Of DbContext))
        cDbContextFactory = value
      End Set
    End Property

#End Region '/DbContextFactory

    ''' <summary>
    ''' Chiave che permette di specializzare con un valore intero espresso come stringa la lettura della 
    ''' stringa di connessione e della modalità di database dal registro.
    ''' </summary>
    Private sKey As String

    ''' <summary>
    ''' Collezione di chiavi utilizzate per la lettura/scrittura delle chiavi private.
    ''' </summary>
    Private dicDefaultLocalConnections As Dictionary(Of enDBMSTypes, DbConnectionStringBuilder)
    ''' <summary>
    ''' Remote defaults are only ever generated for SQLClient, so in practice this cache holds at
    ''' most that entry unless a derived class sets others.
    ''' </summary>
    Private dicDefaultRemoteConnections As Dictionary(Of enDBMSTypes, DbConnectionStringBuilder)
    ''' <summary>
    ''' Maps the logical value names "DatabaseConnectionString" and "DatabaseType" to the names
    ''' actually used in the registry; it is created on the first non-empty mapping.
    ''' </summary>
    Private dicRegistryKeyNames As Dictionary(Of String, String)

    ''' <summary>
    ''' Stringa di connessione completa della base dati corrente.
    ''' </summary>
    Private bldMyConnection As DbConnectionStringBuilder

    ''' <summary>
    ''' Nome del database.
    ''' </summary>
    Private sDefaultDatabaseName As String
    ''' <summary>
    ''' Path del database.
    ''' </summary>
    Private sDefaultDatabasePath As String
    ''' <summary>
    ''' An empty value makes the getter build a query from the product code.
    ''' </summary>
    Private sDefaultTestConnectionReadOnlyQuery As String

    ''' <summary>
    ''' An empty value makes the getter compute the common folder on first read and keep it.
    ''' </summary>
    Private sCommonDatabasePath As String

    ''' <summary>
    ''' Tipo di database.
    ''' </summary>
    Private iDatabaseType As enDBMSTypes

    ''' <summary>
    ''' Versione agente sul database.
    ''' </summary>
    Private iVersion As Integer

    ''' <summary>
    ''' Versione minima richiesta.
    ''' </summary>
    Private iVersionRequired As Integer

    ''' <summary>
    ''' Chiave che permette di specializzare con un valore intero espresso come stringa la lettura della stringa di connessione e della modalità di database dal registro.
    ''' </summary>
    Public Overridable Property Key As String
      Get
        Return sKey
      End Get
      Protected Set(ByVal value As String)
        sKey = value
      End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the OS major version is 5 or lower, so callers must check for Nothing;
    ''' otherwise the cached or newly built default for this type is returned, using
    ''' DefaultDatabasePath.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultLocalDB2012Connection As DbConnectionStringBuilder
      Get
        If Environment.OSVersion.Version.Major > 5 Then
          Return Me.DefaultLocalConnection(enDBMSTypes.SQLClientLocalDB2012)
        End If

        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Requires OS version 6.1 or later: a major version above 6, or major 6 with minor above 0.
    ''' For example 6.0 gives Nothing, while 6.1 and 10.0 pass.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultLocalDB2014Connection As DbConnectionStringBuilder
      Get
        If Environment.OSVersion.Version.Major > 6 OrElse (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor > 0) Then
          Return Me.DefaultLocalConnection(enDBMSTypes.SQLClientLocalDB2014)
        End If

        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Stringa di connessione locale di default usata per la creazione del database.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultLocalConnection As DbConnectionStringBuilder
      Get
        ' An unset type (None or below) gives Nothing instead of asking the factory for a builder.
        If DatabaseType <= enDBMSTypes.None Then Return Nothing

        Return Me.DefaultLocalConnection(DatabaseType)
      End Get
    End Property

    ''' <summary>
    ''' Stringa di connessione locale di default usata per la creazione del database.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultLocalConnection(iDBMSType As enDBMSTypes, sPath As String) As DbConnectionStringBuilder
      Get
        ' The cache is keyed only by DBMS type. The path passed on the first call for a type is
        ' built into the cached builder, and later calls with another path get that same builder
        ' until the setter clears the entry.
        Dim bld As DbConnectionStringBuilder = Nothing
        If iDBMSType > enDBMSTypes.None Then
          If dicDefaultLocalConnections IsNot Nothing Then
            If Not dicDefaultLocalConnections.TryGetValue(iDBMSType, bld) Then
              ' A failed generation returns Nothing and is not cached, so the next read tries
              ' again.
              bld = proGenerateDefaultConnectionStringBuilder(iDBMSType, sPath)
              If bld IsNot Nothing Then
                dicDefaultLocalConnections.Add(iDBMSType, bld)
              End If
            End If
          Else
            bld = proGenerateDefaultConnectionStringBuilder(iDBMSType, sPath)
            If bld IsNot Nothing Then
              dicDefaultLocalConnections = New Dictionary(Of enDBMSTypes, DbConnectionStringBuilder) From {{iDBMSType, bld}}
            End If
          End If
        End If

        Return bld

      End Get
    End Property

    ''' <summary>
    ''' Stringa di connessione locale di default usata per la creazione del database.
    ''' </summary>
    Public Overridable Property DefaultLocalConnection(iDBMSType As enDBMSTypes) As DbConnectionStringBuilder
      Get
        ' Passes DefaultDatabasePath, which reads as the |DataDirectory|\ token when no path has
        ' been set.
        Return Me.DefaultLocalConnection(iDBMSType, Me.DefaultDatabasePath)
      End Get
      Protected Set(ByVal value As DbConnectionStringBuilder)
        ' Assigning Nothing removes the entry, so the next read rebuilds it from the current name
        ' and path; the DefaultDatabaseName and DefaultDatabasePath setters rely on this to
        ' invalidate the cache.
        If dicDefaultLocalConnections Is Nothing Then
          If value IsNot Nothing Then
            dicDefaultLocalConnections = New Dictionary(Of enDBMSTypes, DbConnectionStringBuilder) From {{iDBMSType, value}}
          End If
        Else
          If dicDefaultLocalConnections.ContainsKey(iDBMSType) Then
            dicDefaultLocalConnections(iDBMSType) = Nothing
            dicDefaultLocalConnections.Remove(iDBMSType)
          End If
          If value IsNot Nothing Then
            dicDefaultLocalConnections.Add(iDBMSType, value)
          End If
        End If
      End Set
    End Property

    Public Overridable ReadOnly Property DefaultRemoteConnection As DbConnectionStringBuilder
      Get
        If DatabaseType <= enDBMSTypes.None Then Return Nothing

        Return Me.DefaultRemoteConnection(DatabaseType)
      End Get
    End Property

    ''' <summary>
    ''' Only SQLClient has a remote default; any other type returns Nothing without touching the
    ''' cache. It is built by the one-argument generator, which names a server catalog and no file
    ''' path.
    ''' </summary>
    Public Overridable Property DefaultRemoteConnection(iDBMSType As enDBMSTypes) As DbConnectionStringBuilder
      Get
        Dim bld As DbConnectionStringBuilder = Nothing
        If iDBMSType = enDBMSTypes.SQLClient Then
          If dicDefaultRemoteConnections IsNot Nothing Then
            If Not dicDefaultRemoteConnections.TryGetValue(iDBMSType, bld) Then
              bld = proGenerateDefaultConnectionStringBuilder(iDBMSType)
              If bld IsNot Nothing Then
                dicDefaultRemoteConnections.Add(iDBMSType, bld)
              End If
            End If
          Else
            bld = proGenerateDefaultConnectionStringBuilder(iDBMSType)
            If bld IsNot Nothing Then
              dicDefaultRemoteConnections = New Dictionary(Of enDBMSTypes, DbConnectionStringBuilder) From {{iDBMSType, bld}}
            End If
          End If
        End If

        Return bld
      End Get
      Protected Set(ByVal value As DbConnectionStringBuilder)
        ' Same rule as the local setter: Nothing clears the entry so the next read regenerates it.
        If dicDefaultRemoteConnections Is Nothing Then
          If value IsNot Nothing Then
            dicDefaultRemoteConnections = New Dictionary(Of enDBMSTypes, DbConnectionStringBuilder) From {{iDBMSType, value}}
          End If
        Else
          If dicDefaultRemoteConnections.ContainsKey(iDBMSType) Then
            dicDefaultRemoteConnections(iDBMSType) = Nothing
            dicDefaultRemoteConnections.Remove(iDBMSType)
          End If
          If value IsNot Nothing Then
            dicDefaultRemoteConnections.Add(iDBMSType, value)
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' Translates a logical value name into the registry value name. Without a mapping the name is
    ''' returned unchanged, so "DatabaseType" reads as "DatabaseType" unless it has been overridden.
    ''' </summary>
    Public Property RegistryKeyNames(ByVal sKeyName As String) As String
      Get
        Dim sKeyNameEnd As String = sKeyName
        If dicRegistryKeyNames IsNot Nothing Then
          If dicRegistryKeyNames.Count > 0 Then
            ' On a miss TryGetValue leaves Nothing in the output variable, so the original name is
            ' restored.
            If Not dicRegistryKeyNames.TryGetValue(sKeyName, sKeyNameEnd) Then
              sKeyNameEnd = sKeyName
            End If
          End If
        End If

        Return sKeyNameEnd
      End Get
      Set(ByVal value As String)
        ' A Nothing or empty value removes the mapping, which restores the identity translation; a
        ' non-empty value replaces any earlier one.
        If dicRegistryKeyNames Is Nothing Then
          If Not String.IsNullOrEmpty(value) Then
            dicRegistryKeyNames = New Dictionary(Of String, String) From {{sKeyName, value}}
          End If
        Else
          If dicRegistryKeyNames.ContainsKey(sKeyName) Then
            dicRegistryKeyNames.Remove(sKeyName)
          End If
          If Not String.IsNullOrEmpty(value) Then
            dicRegistryKeyNames.Add(sKeyName, value)
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' Activated on first read from the factory for the current type, with an empty connection
    ''' string until LoadFromRegistry, LoadFromWindow or a caller fills it. The DatabaseType setter
    ''' clears it so that the next read gets a builder of the matching provider class. Returns
    ''' Nothing while the type is None or below.
    ''' </summary>
    Public ReadOnly Property MyConnection As DbConnectionStringBuilder
      Get
        If DatabaseType > enDBMSTypes.None Then
          If bldMyConnection Is Nothing Then
            Dim clDataToolsFactory As DataToolsFactory = DataToolsFactory.Current(DatabaseType)
            bldMyConnection = clDataToolsFactory.Activate(Of DbConnectionStringBuilder)()
          End If

          Return bldMyConnection
        End If

        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Copies the builder only for a SqlConnectionStringBuilder with a non-empty string, so tagging
    ''' ApplicationName leaves the shared builder untouched. For example, PublicName "App" with
    ''' description "Import" gives "App - Import". Other providers, or an empty string, get the
    ''' shared builder back unchanged.
    ''' </summary>
    Public ReadOnly Property MyConnection(sDescription As String) As DbConnectionStringBuilder
      Get
        Dim bld As DbConnectionStringBuilder = Me.MyConnection

        If bld IsNot Nothing AndAlso TypeOf bld Is SqlConnectionStringBuilder AndAlso Not String.IsNullOrEmpty(bld.ConnectionString) Then

          Return New SqlConnectionStringBuilder(bld.ConnectionString) With {
            .ApplicationName = $"{BaseApp.Current.PublicName} - {sDescription}"
          }

        End If

        Return bld
      End Get
    End Property

    ''' <summary>
    ''' Nome del database.
    ''' </summary>
    Public Property DefaultDatabaseName As String
      Get
        Return sDefaultDatabaseName
      End Get
      Set(ByVal value As String)
        ' Clears the cached local and remote defaults of the current type only, because they
        ' contain the name; builders cached for other types keep the old name.
        If value <> sDefaultDatabaseName Then
          Me.DefaultLocalConnection(Me.DatabaseType) = Nothing
          Me.DefaultRemoteConnection(Me.DatabaseType) = Nothing
          sDefaultDatabaseName = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Path del database.
    ''' </summary>
    Public Property DefaultDatabasePath As String
      Get
        ' An unset path reads as DATA_DIRECTORY_TOKEN, which CheckDatabaseFile and
        ' CopyFromDefaultPathToCommonPath replace with the application folder.
        If Not String.IsNullOrEmpty(sDefaultDatabasePath) Then Return sDefaultDatabasePath

        Return DATA_DIRECTORY_TOKEN
      End Get
      Set(ByVal value As String)
        If value <> sDefaultDatabasePath Then
          ' Only the local default is dropped, because the remote default does not contain the
          ' path.
          Me.DefaultLocalConnection(Me.DatabaseType) = Nothing

          ' SQLite paths are stored as given because they are joined with Path.Combine. The other
          ' types append the file name straight to the folder, so a trailing backslash is added:
          ' "C:\Data" is stored as "C:\Data\".
          If Me.DatabaseType = enDBMSTypes.SQLite Then
            sDefaultDatabasePath = value
          Else
            ' A value containing a forward slash is not stored, so the previous path stays in
            ' effect.
            If Not value.Contains("/") Then
              If Not value.EndsWith("\") Then
                sDefaultDatabasePath = value & "\"
              Else
                sDefaultDatabasePath = value
              End If
            Else
              value = String.Empty
            End If
          End If
        End If
      End Set
    End Property

    Public Property DefaultTestConnectionReadOnlyQuery As String
      Get
        ' The default query counts fraVersione rows whose Prodotto starts with the first three
        ' characters of ProductInternalCode; for example, code "ABC123" gives LIKE 'ABC%'. A code
        ' shorter than three characters makes Substring throw.
        If String.IsNullOrEmpty(sDefaultTestConnectionReadOnlyQuery) Then
          Dim sPrefix As String = BaseApp.Current.ProductInternalCode.Substring(0, 3)
          Return $"SELECT Count(Prodotto) FROM fraVersione WHERE Prodotto LIKE '{sPrefix}%';"
        Else
          Return sDefaultTestConnectionReadOnlyQuery
        End If
      End Get
      Set(value As String)
        sDefaultTestConnectionReadOnlyQuery = value
      End Set
    End Property

    Public Overridable Property CommonDatabasePath As String
      Get
        ' Built once from the machine-wide CommonApplicationData folder, a fixed company subfolder
        ' and ProductInternalCode. It ends with a backslash so that it can fill {0} in the
        ' "{0}{1}.{2}" file patterns.
        If String.IsNullOrEmpty(sCommonDatabasePath) Then
          sCommonDatabasePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Jallavik s.r.l\Database\" & Jallavik.Framework.App.BaseApp.Current.ProductInternalCode & "\"
        End If

        Return sCommonDatabasePath
      End Get
      Protected Set(value As String)
        If value <> sCommonDatabasePath Then
          sCommonDatabasePath = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' Tipo di database: Server/File.
    ''' </summary>
    Public Overridable Property DatabaseType As enDBMSTypes
      Get
        Return iDatabaseType
      End Get
      Set(ByVal value As enDBMSTypes)
        ' Changing the type drops MyConnection because its builder class depends on the type's
        ' factory; the cached defaults stay valid because they are keyed by type.
        If value <> iDatabaseType Then
          iDatabaseType = value

          If bldMyConnection IsNot Nothing Then
            bldMyConnection = Nothing
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' Versione agente sul database.
    ''' </summary>
    Public Property Version As Integer
      Get
        Return iVersion
      End Get
      Set(ByVal value As Integer)
        iVersion = value
      End Set
    End Property

    ''' <summary>
    ''' Versione minima richiesta.
    ''' </summary>
    Public Property VersionRequired As Integer
      Get
        Return iVersionRequired
      End Get
      Set(ByVal value As Integer)
        iVersionRequired = value
      End Set
    End Property

#End Region '/PROPERTIES/VARIABLES

#Region "PUBLIC METHODS"

    ''' <summary>
    ''' The type is read and MyConnection is overwritten only when a non-empty connection string
    ''' exists. The type is set first so that MyConnection is activated from the matching factory
    ''' before its string is assigned. A missing value, or a logged exception, returns False.
    ''' </summary>
    Public Function LoadFromRegistry() As Boolean
      Dim boEnd As Boolean = False
      Dim clObj As Object = Nothing
      Dim sConnection As String = Nothing

      Try
        clObj = Microsoft.Win32.Registry.GetValue(proGenerateRegistryKeyName, RegistryKeyNames("DatabaseConnectionString"), String.Empty)
        ' Registry.GetValue returns Nothing when the key itself is missing and the supplied
        ' default when only the value is missing; both cases end as an empty string here.
        sConnection = If(clObj Is Nothing, String.Empty, clObj.ToString)
        If Not String.IsNullOrEmpty(sConnection) Then
          DatabaseType = LoadDatabaseTypeFromRegistry()
          MyConnection.ConnectionString = sConnection

          boEnd = True
        End If
      Catch ex As Exception
        boEnd = False

        ' Append to the Logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boEnd
    End Function

    ''' <summary>
    ''' Falls back to SQLClient when the value is missing, not numeric or unreadable.
    ''' </summary>
    Public Function LoadDatabaseTypeFromRegistry() As enDBMSTypes
      Dim iDBMSTypes As enDBMSTypes = CType(enDBMSTypes.SQLClient, enDBMSTypes)
      Dim clObj As Object = Nothing
      Dim iDatabaseTypeNew As Integer = Nothing

      Try
        clObj = Microsoft.Win32.Registry.GetValue(proGenerateRegistryKeyName, RegistryKeyNames("DatabaseType"), Nothing)
        If clObj IsNot Nothing Then
          If IsNumeric(clObj) Then
            iDatabaseTypeNew = CType(clObj, Integer)
            ' A stored 3 always maps to SQLite. Any other number keeps the instance's current type
            ' when that is SQLServerCE or one of the LocalDB types, and otherwise gives SQLClient.
            ' For example, current LocalDB2014 with a stored 5 yields LocalDB2014.
            If iDatabaseTypeNew = 3 Then
              iDBMSTypes = enDBMSTypes.SQLite
            Else
              If iDatabaseType = enDBMSTypes.SQLServerCE Then
                iDBMSTypes = enDBMSTypes.SQLServerCE
              ElseIf iDatabaseType = enDBMSTypes.SQLClientLocalDB2012 Then
                iDBMSTypes = enDBMSTypes.SQLClientLocalDB2012
              ElseIf iDatabaseType = enDBMSTypes.SQLClientLocalDB2014 Then
                iDBMSTypes = enDBMSTypes.SQLClientLocalDB2014
              Else
                iDBMSTypes = enDBMSTypes.SQLClient
              End If
            End If
          End If
        End If
      Catch ex As Exception
        ' Append to the Logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return iDBMSTypes
    End Function

    ''' <summary>
    ''' Writes both values under the generated key; Registry.SetValue creates the key if it is
    ''' missing. The type is stored as the text of its integer value, which
    ''' LoadDatabaseTypeFromRegistry accepts through IsNumeric.
    ''' </summary>
    Public Function SaveToRegistry() As Boolean
      Dim boEnd As Boolean = False
      Dim sKeyName As String = Nothing

      Try
        sKeyName = proGenerateRegistryKeyName()
        ' When the type is None, MyConnection is Nothing; the resulting exception is logged and
        ' the function returns False.
        Microsoft.Win32.Registry.SetValue(sKeyName, RegistryKeyNames("DatabaseConnectionString"), MyConnection.ConnectionString)
        Microsoft.Win32.Registry.SetValue(sKeyName, RegistryKeyNames("DatabaseType"), CType(DatabaseType, Integer).ToString)

        boEnd = True
      Catch ex As Exception
        boEnd = False

        ' Append to the Logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boEnd
    End Function

    ''' <summary>
    '''   Esporta la chiave contenente la connessione.
    ''' </summary>
    Public Function ExportKey(sFileName As String) As Boolean
      Dim boEnd As Boolean = False

      ' Definisci la stringa da usare come intestazione del registro di sistema.
      Dim sHeader As String = "Windows Registry Editor Version 5.00"

      Try
        ' This local hides the field of the same name; the Key property is read inside
        ' proGenerateRegistryKeyName.
        Dim sKey As String = proGenerateRegistryKeyName()
        Dim sConnection As String = MyConnection.ConnectionString
        ' Backslashes are escaped before quotes, as registry file string values require. The
        ' reverse order would double the backslashes added for the quotes. For example, Data
        ' Source=.\SQLEXPRESS becomes .\\SQLEXPRESS.
        sConnection = sConnection.Replace("\", "\\")
        sConnection = sConnection.Replace("""", "\""")
        Using clWriter As New StreamWriter(sFileName, False)
          ' Scrivo campi dati nel file.
          clWriter.WriteLine(sHeader)
          clWriter.WriteLine()
          clWriter.WriteLine("[{0}]", sKey)
          clWriter.WriteLine("""{0}""=""{1}""", RegistryKeyNames("DatabaseConnectionString"), sConnection)
          ' The type is written as a quoted string value, matching how SaveToRegistry stores it.
          clWriter.WriteLine("""{0}""=""{1}""", RegistryKeyNames("DatabaseType"), CType(DatabaseType, Integer))
          clWriter.Close()
        End Using

        ' Genera il messaggio di evento.
        BaseApp.Current.EventMan.Generate(164, BaseApp.GetString("File salvato con successo."))

        boEnd = True
      Catch ex As Exception
        boEnd = False

        ' Genera il messaggio di eccezione.
        BaseApp.Current.EventMan.Generate(ex)
      End Try

      Return boEnd
    End Function

    ''' <summary>
    ''' A Nothing builder returns False without touching any database.
    ''' </summary>
    Public Function TestConnection(bld As DbConnectionStringBuilder, boReadOnlyTest As Boolean) As Boolean
      Return If(bld Is Nothing, False, TestConnection(bld.ConnectionString, boReadOnlyTest, False))
    End Function

    Public Function TestConnection(sConnectionString As String, boReadOnlyTest As Boolean) As Boolean
      Return TestConnection(sConnectionString, boReadOnlyTest, False)
    End Function

    Public Function TestConnection(sConnectionString As String, boReadOnlyTest As Boolean, boExport As Boolean) As Boolean
      ' Passes only when the default test query returns a positive count; every failure comes back
      ' as Integer.MinValue, so the > 0 test covers it.
      Return TestConnectionWithQuery(sConnectionString, DefaultTestConnectionReadOnlyQuery, boExport) > 0
    End Function

    Public Function TestConnectionWithQuery(bld As DbConnectionStringBuilder, sQuery As String) As Integer
      ' Integer.MinValue is the same failure value the full overload returns, so callers can test
      ' for it uniformly.
      Return If(bld Is Nothing, Integer.MinValue, TestConnectionWithQuery(bld.ConnectionString, sQuery, False))
    End Function

    Public Function TestConnectionWithQuery(sConnectionString As String, sQuery As String) As Integer
      Return TestConnectionWithQuery(sConnectionString, sQuery, False)
    End Function

    ''' <summary>
    ''' Returns the query's scalar as an Integer, or Integer.MinValue on any failure. boExport only
    ''' chooses which success event code is raised.
    ''' </summary>
    Public Function TestConnectionWithQuery(sConnectionString As String, sQuery As String, boExport As Boolean) As Integer
      ' This local hides the Version field, which is not updated here.
      Dim iVersion As Integer = Integer.MinValue

      Try
        ' Prova che la connessione al server riesca.
        Dim clDataToolsFactory = DataToolsFactory.Current(DatabaseType)
        Using cnMyConnection As DbConnection = clDataToolsFactory.Activate(Of DbConnection)(sConnectionString)
          cnMyConnection.Open()
          If cnMyConnection.State = ConnectionState.Open Then
            ' Prova che la versione sia reperibile.
            Using cmdTest As DbCommand = clDataToolsFactory.Activate(Of DbCommand)(sQuery, cnMyConnection)
              ' A DBNull or non-numeric result makes CInt throw, and the catch below turns that
              ' into Integer.MinValue.
              iVersion = CInt(cmdTest.ExecuteScalar())
              cnMyConnection.Close()
              If iVersion > 0 Then
                ' Se la connessione e la versione vengono trovate allora la connessione è valida.
                BaseApp.Current.EventMan.Generate(If(boExport, 132, 131))
              Else
                ' A zero or negative count is thrown so that it takes the same catch path and
                ' failure event as a connection error.
                Throw New VersionNotFoundException($"La query {sQuery} ha restituito {iVersion} righe. ")
              End If
            End Using
          End If
        End Using
      Catch ex As Exception
        iVersion = Integer.MinValue
        ' Genera il messaggio di eccezione.
        BaseApp.Current.EventMan.Generate(130, ex, sConnectionString)
      End Try

      Return iVersion
    End Function

    Public Function CheckDatabaseFile() As Boolean
      ' Checks the configured default folder, or the application folder when only the token is
      ' set.
      Return CheckDatabaseFile(DefaultDatabasePath)
    End Function

    ''' <summary>
    ''' Controlla la presenza del database nel percorso base.
    ''' </summary>
    Public Function CheckDatabaseFile(sPath As String) As Boolean
      ' Returns False for an unset type or a missing file; the LocalDB and SQLClient types all
      ' look for an .mdf file.
      Dim boEnd As Boolean = False
      Dim sDatabaseFilePath As String = Nothing
      Dim sFolder As String = sPath

      If DatabaseType > enDBMSTypes.None Then

        ' Apart from SQLite, the folder must already end with a separator. For example, "C:\App\" + "Shop" + "sdf"
        ' gives "C:\App\Shop.sdf".
        sDatabaseFilePath = "{0}{1}.{2}"

        ' Definisci il percorso locale all'applicazione per raggiungere il database.
        If sFolder = DATA_DIRECTORY_TOKEN Then
          ' Only the exact token is replaced; any other folder is used as given.
          sFolder = My.Application.Info.DirectoryPath & "\"
        End If
        If DatabaseType = enDBMSTypes.SQLite Then
          ' Path.Combine makes the separator optional for SQLite: "C:\App" with name "Shop" gives
          ' "C:\App\Shop.sqlite".
          sDatabaseFilePath = Path.Combine(sFolder, String.Format("{0}.{1}", Me.DefaultDatabaseName, "sqlite"))
        Else
          If DatabaseType = enDBMSTypes.SQLServerCE Then
            sDatabaseFilePath = String.Format(sDatabaseFilePath, sFolder, Me.DefaultDatabaseName, "sdf")
          Else
            sDatabaseFilePath = String.Format(sDatabaseFilePath, sFolder, Me.DefaultDatabaseName, "mdf")
          End If
        End If

        boEnd = System.IO.File.Exists(sDatabaseFilePath)

      End If

      Return boEnd

    End Function

    ''' <summary>
    ''' Copies the database file from the default folder to CommonDatabasePath, naming both files by
    ''' the same rules as CheckDatabaseFile. File.Copy does not overwrite, so an existing
    ''' destination raises an exception, which is logged, and False is returned.
    ''' </summary>
    Public Overridable Function CopyFromDefaultPathToCommonPath() As Boolean
      Dim boEnd As Boolean = False
      Dim sFileFormat As String = Nothing
      Dim sOriginDatabaseFilePath As String = Nothing
      Dim sDestinationDatabaseFilePath As String = Nothing
      Dim sFolder As String = Nothing

      Try
        If DatabaseType > enDBMSTypes.None Then

          sFileFormat = "{0}{1}.{2}"
          sFolder = Me.DefaultDatabasePath

          ' Definisci il percorso locale all'applicazione per raggiungere il database.
          If sFolder = DATA_DIRECTORY_TOKEN Then
            sFolder = My.Application.Info.DirectoryPath & "\"
          End If
          If DatabaseType = enDBMSTypes.SQLite Then
            sOriginDatabaseFilePath = Path.Combine(sFolder, String.Format("{0}.{1}", Me.DefaultDatabaseName, "sqlite"))
          Else
            If DatabaseType = enDBMSTypes.SQLServerCE Then
              sOriginDatabaseFilePath = String.Format(sFileFormat, sFolder, Me.DefaultDatabaseName, "sdf")
            Else
              sOriginDatabaseFilePath = String.Format(sFileFormat, sFolder, Me.DefaultDatabaseName, "mdf")
            End If
          End If

          sDestinationDatabaseFilePath = Me.CommonDatabasePath

          ' Definisci il percorso finale all'applicazione per raggiungere il database.
          If DatabaseType = enDBMSTypes.SQLite Then
            sDestinationDatabaseFilePath = String.Format(sFileFormat, sDestinationDatabaseFilePath, Me.DefaultDatabaseName, "sqlite")
          Else
            If DatabaseType = enDBMSTypes.SQLServerCE Then
              sDestinationDatabaseFilePath = String.Format(sFileFormat, sDestinationDatabaseFilePath, Me.DefaultDatabaseName, "sdf")
            Else
              sDestinationDatabaseFilePath = String.Format(sFileFormat, sDestinationDatabaseFilePath, Me.DefaultDatabaseName, "mdf")
            End If
          End If

          ' The common folder is created first; CreateDirectory does nothing when it already
          ' exists.
          System.IO.Directory.CreateDirectory(CommonDatabasePath)
          System.IO.File.Copy(sOriginDatabaseFilePath, sDestinationDatabaseFilePath)

          boEnd = True

        End If

      Catch ex As Exception
        boEnd = False

        ' Append to the Logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boEnd

    End Function

    ''' <summary>
    ''' Shows the hint by default.
    ''' </summary>
    Public Function LoadFromWindow(dele As EventHandler(Of CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult)))) As DialogResult
      Return LoadFromWindow(dele, True)
    End Function

    ''' <summary>
    ''' Types whose value lies above None and below SQLClient go through a file-picking loop. Other
    ''' types are handed to the caller's handler. With no handler for those types the result stays
    ''' DialogResult.None; any exception is logged and gives Cancel.
    ''' </summary>
    Public Function LoadFromWindow(dele As EventHandler(Of CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult))), boShowHint As Boolean) As DialogResult
      Dim iResult As DialogResult = DialogResult.None
      Try

        If DatabaseType > enDBMSTypes.None Then
          If DatabaseType < enDBMSTypes.SQLClient Then
            Dim boEnd As Boolean = True
            Dim clDataToolsFactory As DataToolsFactory = DataToolsFactory.Current(DatabaseType)
            ' The dialog reopens until a chosen file passes the connection test, or the user
            ' cancels or leaves the name empty; a failed test displays the queued events first.
            Do While boEnd

              Using ofdBrowser As New OpenFileDialog()
              ofdBrowser.Title = BaseApp.GetString("Seleziona il file del database")
              ofdBrowser.Filter = BaseApp.Current.GetDialogFilter(If(DatabaseType = enDBMSTypes.SQLite, "SQLITE", "LDF"))
              ofdBrowser.FilterIndex = 1
              ofdBrowser.AddExtension = True
              ofdBrowser.FileName = String.Empty
              ofdBrowser.AutoUpgradeEnabled = True
              ofdBrowser.CheckFileExists = True
              ' Pre-fills the database name as the suggested file, replacing the empty name set
              ' above.
              ofdBrowser.FileName = DefaultDatabaseName
              ofdBrowser.ShowReadOnly = DatabaseType = enDBMSTypes.SQLServerCE
              iResult = ofdBrowser.ShowDialog()
              Dim sFilePath As String = ofdBrowser.FileName
              If iResult = DialogResult.OK AndAlso Not String.IsNullOrEmpty(sFilePath) Then
                ' Definisci la stringa di connessione.
                Dim bld As DbConnectionStringBuilder = clDataToolsFactory.Activate(Of DbConnectionStringBuilder)()
                bld.Add("Data Source", sFilePath)
                If DatabaseType = enDBMSTypes.SQLite Then
                  ' These SQLite options match those of proGenerateDefaultConnectionStringBuilder,
                  ' so a picked file connects the same way as the default one.
                  bld.Add("Version", 3)
                  bld.Add("binaryguid", False)
                Else
                  If DatabaseType = enDBMSTypes.SQLServerCE Then
                    bld.Add("Max Database Size", 512)
                    ' The read-only box is shown only for SQLServerCE; when it is checked,
                    ' read-only mode and a temp path are added.
                    If ofdBrowser.ReadOnlyChecked Then
                      bld.Add("Mode", "Read Only")
                      bld.Add("Temp Path", My.Computer.FileSystem.SpecialDirectories.Temp)
                    End If
                  End If
                End If
                ' The test runs the default read-only query, so a chosen file is accepted only if
                ' its fraVersione table has rows for the product prefix; MyConnection changes only
                ' after that.
                If TestConnection(bld, True) Then
                  MyConnection.ConnectionString = bld.ConnectionString
                  boEnd = False
                  BaseApp.Current.EventMan.Display()
                Else
                  BaseApp.Current.EventMan.Display()
                End If
              Else
                boEnd = False
              End If
              End Using
            Loop
          Else
            If dele IsNot Nothing Then
              ' The handler gets the current connection string, the hint flag and
              ' DialogResult.None. It answers through the event args' Value: Item3 is the dialog
              ' result and Item1 the new connection string, applied only on OK with a non-empty
              ' string.
              Dim clTuple As Tuple(Of String, Boolean, DialogResult) = New Tuple(Of String, Boolean, DialogResult)(MyConnection.ConnectionString, boShowHint, iResult)
              Dim clCancelV As CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult)) = New CancelEventArgs(Of Tuple(Of String, Boolean, DialogResult))(clTuple) With {
                .Cancel = False
              }
              dele.Invoke(Me, clCancelV)
              iResult = clCancelV.Value.Item3
              If iResult = DialogResult.OK AndAlso Not String.IsNullOrEmpty(clCancelV.Value.Item1) Then
                MyConnection.ConnectionString = clCancelV.Value.Item1
              End If
            End If

          End If
        End If
      Catch ex As Exception
        iResult = DialogResult.Cancel
        ' Append to the Logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return iResult

    End Function

#End Region '/PUBLIC METHODS

#Region "PROTECTED METHODS"

    ''' <summary>
    ''' Example: CompanyName "Co", ProductName "Shop" and Key "2" give
    ''' "HKEY_CURRENT_USER\Software\Co\Shop PRO\2". With an empty Key the last segment is left out.
    ''' </summary>
    Protected Overridable Function proGenerateRegistryKeyName() As String
      Dim sbRegistry As New StringBuilder(1024)
      sbRegistry.AppendFormat(REGISTRY_MASK, My.Application.Info.CompanyName, My.Application.Info.ProductName)
      sbRegistry.Append(" PRO")

      If Not String.IsNullOrEmpty(Key) Then
        sbRegistry.AppendFormat("\{0}", Key)
      End If

      Return sbRegistry.ToString
    End Function

    ''' <summary>
    ''' Builds the remote default only for SQLClient: the local SQLEXPRESS instance with
    ''' DefaultDatabaseName as catalog, integrated security, the application name and this machine's
    ''' name. Other types return Nothing; exceptions are logged and also give Nothing.
    ''' </summary>
    Protected Overridable Function proGenerateDefaultConnectionStringBuilder(iDBMSType As enDBMSTypes) As DbConnectionStringBuilder
      Dim bld As DbConnectionStringBuilder = Nothing

      Try
        If iDBMSType = enDBMSTypes.SQLClient Then

          bld = DataToolsFactory.Current(iDBMSType).Activate(Of DbConnectionStringBuilder)()

          bld.Add("Data Source", ".\SQLEXPRESS")
          bld.Add("Initial Catalog", DefaultDatabaseName)
          bld.Add("Integrated Security", True)
          bld.Add("Application Name", BaseApp.Current.PublicName)
          bld.Add("Workstation ID", My.Computer.Name)

        End If
      Catch ex As Exception
        ' Release.
        bld = Nothing

        ' Append to the logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return bld
    End Function

    ''' <summary>
    ''' Builds a file-based local default. Except for SQLite, the file name is appended straight to
    ''' sPath, so sPath must end with a separator, as the DefaultDatabasePath setter ensures. With
    ''' the token path and name "Shop", SQLServerCE gives "|DataDirectory|\Shop.sdf".
    ''' </summary>
    Protected Overridable Function proGenerateDefaultConnectionStringBuilder(iDBMSType As enDBMSTypes, sPath As String) As DbConnectionStringBuilder
      Dim bld As DbConnectionStringBuilder = Nothing

      Try
        If iDBMSType > enDBMSTypes.None Then

          Dim clDataToolsFactory As DataToolsFactory = DataToolsFactory.Current(iDBMSType)

          Dim sFile As String = "{0}.{1}"
          Dim sDatabaseFilePath As String = "{0}{1}.{2}"
          bld = clDataToolsFactory.Activate(Of DbConnectionStringBuilder)()

          Select Case iDBMSType
            Case enDBMSTypes.SQLite
              ' With no path, SQLite gets the bare file name, such as "Shop.sqlite".
              If String.IsNullOrEmpty(sPath) Then
                bld.Add("Data Source", String.Format(sFile, Me.DefaultDatabaseName, "sqlite"))
              Else
                bld.Add("Data Source", Path.Combine(sPath, $"{String.Format(sFile, Me.DefaultDatabaseName, "sqlite")}"))
              End If
              bld.Add("Version", 3)
              bld.Add("binaryguid", False)
            Case enDBMSTypes.SQLServerCE
              bld.Add("Data Source", String.Format(sDatabaseFilePath, sPath, Me.DefaultDatabaseName, "sdf"))
              bld.Add("Max Database Size", 512)
            Case enDBMSTypes.SQLClient
              bld.Add("Data Source", ".\SQLEXPRESS")
              ' Attaches the .mdf file from the given folder to the local SQLEXPRESS instance
              ' instead of naming a catalog, unlike the remote default.
              bld.Add("AttachDBFilename", String.Format(sDatabaseFilePath, sPath, Me.DefaultDatabaseName, "mdf"))
              bld.Add("Integrated Security", True)
            Case enDBMSTypes.SQLClientLocalDB2012
              ' Uses the same OS checks as the LocalDB properties; below them the builder is
              ' dropped, so Nothing is returned and nothing is cached.
              If Environment.OSVersion.Version.Major > 5 Then
                bld.Add("Data Source", "(LocalDB)\v11.0")
                bld.Add("AttachDBFilename", String.Format(sDatabaseFilePath, sPath, Me.DefaultDatabaseName, "mdf"))
                bld.Add("Integrated Security", True)
              Else
                ' Release.
                bld = Nothing
              End If
            Case enDBMSTypes.SQLClientLocalDB2014
              If Environment.OSVersion.Version.Major > 6 OrElse (Environment.OSVersion.Version.Major = 6 AndAlso Environment.OSVersion.Version.Minor > 0) Then
                bld.Add("Data Source", "(LocalDB)\MSSQLLocalDB")
                bld.Add("AttachDBFilename", String.Format(sDatabaseFilePath, sPath, Me.DefaultDatabaseName, "mdf"))
                bld.Add("Integrated Security", True)
              Else
                ' Release.
                bld = Nothing
              End If
          End Select
        End If
      Catch ex As Exception
        ' Release.
        bld = Nothing

        ' Append to the logger.
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return bld
    End Function

#End Region '/PROTECTED METHODS

#Region "CONSTRUCTORS"

    Protected Friend Sub New()
      ' Delegates with an empty key, so the registry key has no extra segment.
      Me.New(String.Empty)
    End Sub

    ''' <summary>
    ''' Type starts as SQLClient so that MyConnection and the defaults work at once. Every string
    ''' starts empty, so DefaultDatabasePath reads as the token, the test query and common path are
    ''' computed on demand, and no caches exist yet.
    ''' </summary>
    Protected Friend Sub New(ByVal sKeyNEW As String)

      Me.sKey = sKeyNEW

      ' Scrivo i valori di default per questo DBMS.
      Me.iDatabaseType = enDBMSTypes.SQLClient
      Me.sDefaultDatabaseName = String.Empty
      Me.sDefaultDatabasePath = String.Empty
      Me.sDefaultTestConnectionReadOnlyQuery = String.Empty

      Me.sCommonDatabasePath = String.Empty


      ' Inizializza le variabili.
      Me.bldMyConnection = Nothing
      Me.iVersion = 0
      Me.iVersionRequired = 0
    End Sub

#End Region '/CONSTRUCTORS

  End Class

End Namespace
