Imports System
Imports System.Diagnostics
Imports System.Text
Imports System.IO
Imports Microsoft.Win32

Namespace Sql
''' -----------------------------------------------------------------------------
''' <summary>
''' This clas is used to expand an embadded SQL EXPRESS 2014 and above installation
''' </summary>
''' -----------------------------------------------------------------------------
Public Class clEmbeddedSQLInstall

#Region " Constants "

	''' <summary>
	''' Always non-empty, so ADDLOCAL="All" appears on every command line built by
	''' proBuildCommandLine.
	''' </summary>
	Private Const ADDLOCAL As String = "All"

#End Region

#Region " Install Properties "

	Private sInstanceName As String = "SQLEXPRESS"
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The name of the instance (e.g. "SQLEXPRESS")  
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property InstanceName() As String
		Get
			Return sInstanceName
		End Get
		Set		(ByVal Value As String)
			sInstanceName = CType(Value, String)
		End Set
	End Property

	''' <summary>
	''' Evaluated when an instance is created: the setup file in the system's temp folder.
	''' </summary>
	Private sSqlExpressSetupFileLocation As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "sqlexpr.exe")
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The location of SQLEXPR.EXE 
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SetupFileLocation() As String
		Get
			Return sSqlExpressSetupFileLocation
		End Get
		Set(ByVal Value As String)
			sSqlExpressSetupFileLocation = CType(Value, String)
		End Set
	End Property

	''' <summary>
	''' Empty means the option is left off the command line entirely. The same holds for every
	''' string property of this class.
	''' </summary>
	Private sInstallSqlSharedDir As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' A non-default location to install the non-instance specific shared files
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlInstallSharedDirectory() As String
		Get
			Return sInstallSqlSharedDir
		End Get
		Set(ByVal Value As String)
			sInstallSqlSharedDir = CType(Value, String)
		End Set
	End Property

	Private sInstallSqlDataDir As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' A non-default location to install the instance shared data files.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlDataDirectory() As String
		Get
			Return sInstallSqlDataDir
		End Get
		Set(ByVal Value As String)
			sInstallSqlDataDir = CType(Value, String)
		End Set
	End Property

	Private boSqlAutoStart As Boolean = True
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Start the SQL Service after installation completes
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property AutostartSQLService() As Boolean
		Get
			Return boSqlAutoStart
		End Get
		Set(ByVal Value As Boolean)
			boSqlAutoStart = CType(Value, Boolean)
		End Set
	End Property

	Private boSqlBrowserAutoStart As Boolean = False
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Start the SQL Browser Service after installation completes
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property AutostartSQLBrowserService() As Boolean
		Get
			Return boSqlBrowserAutoStart
		End Get
		Set(ByVal Value As Boolean)
			boSqlBrowserAutoStart = CType(Value, Boolean)
		End Set
	End Property

	Private sSqlBrowserAccount As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The Browser Account Name to use during installation
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlBrowserAccountName() As String
		Get
			Return sSqlBrowserAccount
		End Get
		Set(ByVal Value As String)
			sSqlBrowserAccount = CType(Value, String)
		End Set
	End Property

	Private sSqlBrowserPassword As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The Browser Password to use during installation
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlBrowserPassword() As String
		Get
			Return sSqlBrowserPassword
		End Get
		Set(ByVal Value As String)
			sSqlBrowserPassword = CType(Value, String)
		End Set
	End Property

	Private sSqlAccount As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The account name under which the sql service will run
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlServiceAccountName() As String
		Get
			Return sSqlAccount
		End Get
		Set(ByVal Value As String)
			sSqlAccount = CType(Value, String)
		End Set
	End Property

	Private sSqlPassword As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The password for the service account
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlServicePassword() As String
		Get
			Return sSqlPassword
		End Get
		Set(ByVal Value As String)
			sSqlPassword = CType(Value, String)
		End Set
	End Property

	Private boSqlSecurityMode As Boolean = False
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Use SQL Security Mode
	''' If set to True, install will use mixed mode security.  Otherwise Windows Authentication will be used.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property UseSQLSecurityMode() As Boolean
		Get
			Return boSqlSecurityMode
		End Get
		Set(ByVal Value As Boolean)
			boSqlSecurityMode = CType(Value, Boolean)
		End Set
	End Property

	Private sSAPassword As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The password for the SA account
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SysAdminPassword() As String
		Protected Get
			' The getter is Protected, so callers outside the class and its subclasses can set
			' this password but never read it back.
			Return sSAPassword
		End Get
		Set(ByVal Value As String)
			sSAPassword = CType(Value, String)
		End Set
	End Property

	Private sSqlCollation As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Installs SQL server using the specific collation
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property Collation() As String
		Get
			Return sSqlCollation
		End Get
		Set(ByVal Value As String)
			sSqlCollation = CType(Value, String)
		End Set
	End Property

	Private boDisableNetworkProtocols As Boolean = True
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Disables Named Pipes and TCP/IP (installed disabled.  This also prevents installation of the SQL Browser service
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property DisableNetworkProtocols() As Boolean
		Get
			Return boDisableNetworkProtocols
		End Get
		Set(ByVal Value As Boolean)
			boDisableNetworkProtocols = CType(Value, Boolean)
		End Set
	End Property

	Private boErrorReporting As Boolean = True
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Enable Error Reporting
	''' If set to True, errors encountered during the installation automatically are 
	''' sent to Microsoft as a feedback file.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property ReportErrors() As Boolean
		Get
			Return boErrorReporting
		End Get
		Set(ByVal Value As Boolean)
			boErrorReporting = CType(Value, Boolean)
		End Set
	End Property

	Private sInstallSqlDir As String = String.Empty
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' A non-default location to install the instance specific files. 
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property SqlInstallDirectory() As String
		Get
			Return sInstallSqlDir
		End Get
		Set(ByVal Value As String)
			sInstallSqlDir = CType(Value, String)
		End Set
	End Property

#End Region

#Region " Public Methods "

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Enumerates all SQL Server Instances on the machine
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Function EnumerateSQLServerInfo() As IList(Of clSQLServerInfo)

		' Returned even when the root key is missing, so callers get an empty list rather than
		' Nothing.
		Dim lisReturn As New List(Of clSQLServerInfo)

		' Try to open the Microsoft root key
		Using key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Microsoft SQL Server\", False)
			If key IsNot Nothing Then
				Dim arr As String() = key.GetSubKeyNames()
				' Each subkey is tested against the prefixes in the order below. The trailing dot
				' keeps the prefixes apart: "MSSQL10_50.X" does not match "MSSQL10.",
				' "MSSQL11E.LOCALDB" does not match "MSSQL11.", and "MSSQL10.X" does not match
				' "MSSQL.".
				For Each sName As String In arr
					'Sql Server Items
					Dim iItemVer As Integer = Integer.MinValue
					Dim sItemInstanceName As String = String.Empty
					Dim sItemEdition As String = String.Empty
					Dim sItemVersion As String = String.Empty
					If sName.StartsWith("MSSQL.") Then
						iItemVer = 900
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						' proReadRegistrySetupValues always returns a tuple, but either item can
						' be Nothing when that value is missing from the registry.
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL10.") Then
						iItemVer = 1000
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL10_50.") Then
						iItemVer = 1050
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL11.") Then
						iItemVer = 1100
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL11E.LOCALDB") Then
						' LocalDB keys use a fixed instance name instead of the key's default
						' value. The edition gets " (LocalDB)" appended, so "Express Edition"
						' becomes "Express Edition (LocalDB)".
						iItemVer = 1100
						sItemInstanceName = "(LocalDB)\v11.0"
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1 & " (LocalDB)"
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL12.") Then
						iItemVer = 1200
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL12E.LOCALDB") Then
						iItemVer = 1200
						sItemInstanceName = "(LocalDB)\MSSQLLocalDB"
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1 & " (LocalDB)"
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL13.") Then
						iItemVer = 1300
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL14.") Then
						iItemVer = 1400
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL15.") Then
						iItemVer = 1500
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL15E.LOCALDB") Then
						iItemVer = 1500
						sItemInstanceName = "(LocalDB)\MSSQLLocalDB"
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1 & " (LocalDB)"
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL16.") Then
						iItemVer = 1600
						sItemInstanceName = proReadRegistryInstanceValue(key, sName)
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1
							sItemVersion = tplSetup.Item2
						End If
					ElseIf sName.StartsWith("MSSQL16E.LOCALDB") Then
						iItemVer = 1600
						sItemInstanceName = "(LocalDB)\MSSQLLocalDB"
						Dim tplSetup As Tuple(Of String, String) = proReadRegistrySetupValues(key, sName)
						If tplSetup IsNot Nothing Then
							sItemEdition = tplSetup.Item1 & " (LocalDB)"
							sItemVersion = tplSetup.Item2
						End If
					End If

					' A full instance and a LocalDB key with the same version number each produce
					' their own entry.
					If iItemVer > 0 Then
						lisReturn.Add(New clSQLServerInfo(iItemVer, sItemEdition, sItemInstanceName, sItemVersion))
					End If

				Next
			End If
		End Using

		Return lisReturn

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Checks for the presence of SQL Express through the registry
	''' </summary>
	''' <returns>true if already installed, false otherwise</returns>
	''' -----------------------------------------------------------------------------
	Public Function IsExpress2005Installed() As Boolean

		' Only keys with the "MSSQL." prefix are checked, so later prefixes are never seen here.
		' Returns at the first instance whose edition is exactly "Express Edition".
		Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Microsoft SQL Server\", False)
			If key Is Nothing Then Return False
			Dim arr As String() = key.GetSubKeyNames()
			If arr.Length = 0 Then Return False
			For Each s As String In arr
				If s.StartsWith("MSSQL.") Then
					' Expects each matching key to have a Setup subkey whose Edition value is a
					' string; otherwise the exception reaches the caller.
					Using skey As RegistryKey = key.OpenSubKey(s.ToString() & "\Setup\", False)
						Select Case DirectCast(skey.GetValue("Edition"), String)
							Case "Express Edition"
								Return True
						End Select
					End Using
				End If
			Next
		End Using

		Return False

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Enumerates the Microsoft root key's "Microsoft SQL Server" subkey
	''' and returns the number of MSSQL "instances" (using the name convention for
	''' SQL 2005 instances).  The strInstanceArray, strEditionArray, and strVersionArray
	''' are ByRef arrays that will contain the Instance names (in the form
	''' "MSSQL.n"), the Edition, and Version of each instance respectively.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Function EnumSQLInstances(ByRef strInstanceArray As String(), ByRef strEditionArray As String(), ByRef strVersionArray As String()) As Integer

		' Try to open the Microsoft root key
		Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Microsoft SQL Server\", False)
			' Both early returns leave the caller's arrays exactly as they were passed in.
			If key Is Nothing Then Return 0 ' return if the root is not found
			' Determines number of instances
			Dim arr As String() = key.GetSubKeyNames()
			If arr.Length = 0 Then Return 0 ' will also return if no subkeys exist.
			' The first pass only counts, so the arrays can be sized exactly before the second
			' pass fills them.
			Dim i As Integer = 0
			For Each s As String In arr
				If s.StartsWith("MSSQL.") Then i += 1
			Next
			' When no key matches, ReDim to -1 yields zero-length arrays and 0 is returned. After
			' this point the returned count always equals the array lengths.
			ReDim strInstanceArray(i - 1)
			ReDim strVersionArray(i - 1)
			ReDim strEditionArray(i - 1)
			' Reset so the same counter serves as the write index in the second pass.
			i = 0
			For Each s As String In arr
				If s.StartsWith("MSSQL.") Then
					Using skey As Microsoft.Win32.RegistryKey = key.OpenSubKey(s.ToString(), False)
						' The empty name reads the key's unnamed default value, which is stored as
						' the instance name.
						strInstanceArray(i) = DirectCast(skey.GetValue(""), String)
					End Using
					Using skey As RegistryKey = key.OpenSubKey(s.ToString() & "\Setup\", False)
						strEditionArray(i) = DirectCast(skey.GetValue("Edition"), String)
						strVersionArray(i) = DirectCast(skey.GetValue("Version"), String)
					End Using
					i += 1
				End If
			Next
			Return i
		End Using

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Installs SQL Express
	''' </summary>
	''' <returns>true if successful, false otherwise</returns>
	''' -----------------------------------------------------------------------------
	Public Function InstallExpress() As Boolean

		' Returns the result of Process.Start, which is True when a new setup process was
		' launched. The call neither waits for setup to exit nor reads its exit code, so setup may
		' still be running or may fail afterwards.
		Using proc As New Process()
		With proc
			.StartInfo.FileName = SetupFileLocation
			.StartInfo.Arguments = "/qb " & proBuildCommandLine()
			' With shell execute off, the file is started directly, so SetupFileLocation must name
			' an executable.
			.StartInfo.UseShellExecute = False
			Return .Start()
		End With
		End Using

	End Function

#End Region

#Region " Protected Methods "

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Creates a string for the command line from the current settings.
	''' </summary>
	''' <returns>The command line for install</returns>
	''' -----------------------------------------------------------------------------
	Protected Function proBuildCommandLine() As String

		' Every option is written as NAME=value followed by a space, so the result ends with a
		' trailing space. With all defaults the result is: INSTANCENAME="SQLEXPRESS" ADDLOCAL="All" SQLAUTOSTART=1
		' SQLBROWSERAUTOSTART=0 DISABLENETWORKPROTOCOLS=1 ERRORREPORTING=1
		Dim vsb As New StringBuilder(1024)

		' String values are quoted and passed through proEscapeValue. Only non-empty values are
		' written, so proEscapeValue never receives Nothing.
		If Not String.IsNullOrEmpty(SqlInstallDirectory) Then
			vsb.AppendFormat("INSTALLSQLDIR=""{0}"" ", proEscapeValue(SqlInstallDirectory))
		End If

		If Not String.IsNullOrEmpty(SqlInstallSharedDirectory) Then
			vsb.AppendFormat("INSTALLSQLSHAREDDIR=""{0}"" ", proEscapeValue(SqlInstallSharedDirectory))
		End If

		If Not String.IsNullOrEmpty(SqlDataDirectory) Then
			vsb.AppendFormat("INSTALLSQLDATADIR=""{0}"" ", proEscapeValue(SqlDataDirectory))
		End If

		If Not String.IsNullOrEmpty(InstanceName) Then
			vsb.AppendFormat("INSTANCENAME=""{0}"" ", proEscapeValue(InstanceName))
		End If

		If Not String.IsNullOrEmpty(ADDLOCAL) Then
			' Written without proEscapeValue because the value is the fixed constant.
			vsb.AppendFormat("ADDLOCAL=""{0}"" ", ADDLOCAL)
		End If

		' Booleans are always written as 1 or 0, so setup receives an explicit value either way.
		If AutostartSQLService Then
			vsb.Append("SQLAUTOSTART=1 ")
		Else
			vsb.Append("SQLAUTOSTART=0 ")
		End If

		If AutostartSQLBrowserService Then
			vsb.Append("SQLBROWSERAUTOSTART=1 ")
		Else
			vsb.Append("SQLBROWSERAUTOSTART=0 ")
		End If

		If Not String.IsNullOrEmpty(SqlBrowserAccountName) Then
			vsb.AppendFormat("SQLBROWSERACCOUNT=""{0}"" ", proEscapeValue(SqlBrowserAccountName))
		End If

		If Not String.IsNullOrEmpty(SqlBrowserPassword) Then
			vsb.AppendFormat("SQLBROWSERPASSWORD=""{0}"" ", proEscapeValue(SqlBrowserPassword))
		End If

		If Not String.IsNullOrEmpty(SqlServiceAccountName) Then
			vsb.AppendFormat("SQLACCOUNT=""{0}"" ", proEscapeValue(SqlServiceAccountName))
		End If

		If Not String.IsNullOrEmpty(SqlServicePassword) Then
			vsb.AppendFormat("SQLPASSWORD=""{0}"" ", proEscapeValue(SqlServicePassword))
		End If

		' False writes no SECURITYMODE option at all.
		If UseSQLSecurityMode Then
			vsb.Append("SECURITYMODE=SQL ")
		End If

		' SAPWD is written whenever it is set, whether or not SECURITYMODE=SQL is also written.
		If Not String.IsNullOrEmpty(SysAdminPassword) Then
			vsb.AppendFormat("SAPWD=""{0}"" ", proEscapeValue(SysAdminPassword))
		End If

		If Not String.IsNullOrEmpty(Collation) Then
			vsb.AppendFormat("SQLCOLLATION=""{0}"" ", proEscapeValue(Collation))
		End If

		If DisableNetworkProtocols Then
			vsb.Append("DISABLENETWORKPROTOCOLS=1 ")
		Else
			vsb.Append("DISABLENETWORKPROTOCOLS=0 ")
		End If

		If ReportErrors Then
			vsb.Append("ERRORREPORTING=1 ")
		Else
			vsb.Append("ERRORREPORTING=0 ")
		End If

		Return vsb.ToString()

	End Function

	''' <summary>
	''' For example, a"b becomes a""b and is written as "a""b" inside the quoted option.
	''' </summary>
	Private Function proEscapeValue(ByVal sValue As String) As String

		' Doubles embedded quotes so a value cannot close its quoted property
		Return sValue.Replace("""", """""")

	End Function

	''' <summary>
	''' Reads the unnamed default value of the named subkey and expects that subkey to exist. An
	''' absent value gives Nothing; a value that is not a string makes DirectCast throw.
	''' </summary>
	Protected Function proReadRegistryInstanceValue(ByVal Key As RegistryKey, ByVal sName As String) As String

		Dim sReturn As String = String.Empty
		Using skey As RegistryKey = Key.OpenSubKey(sName.ToString, False)
			sReturn = DirectCast(skey.GetValue(String.Empty), String)
		End Using

		Return sReturn

	End Function

	''' <summary>
	''' Item1 is the Edition value and Item2 the Version value of the Setup subkey. Either is
	''' Nothing when absent, and exceptions from opening or reading the subkey propagate to the
	''' caller.
	''' </summary>
	Protected Function proReadRegistrySetupValues(ByVal Key As RegistryKey, ByVal sName As String) As Tuple(Of String, String)

		Dim sEdition As String = String.Empty
		Dim sVersion As String = String.Empty

		Using skey As RegistryKey = Key.OpenSubKey(sName.ToString() & "\Setup\", False)
			sEdition = DirectCast(skey.GetValue("Edition"), String)
			sVersion = DirectCast(skey.GetValue("Version"), String)
		End Using

		Return New Tuple(Of String, String)(sEdition, sVersion)

	End Function

#End Region

#Region " Constructor "

	Public Sub New()

	End Sub

#End Region

End Class
End Namespace
