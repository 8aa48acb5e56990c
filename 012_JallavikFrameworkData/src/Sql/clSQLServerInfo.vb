' Holds facts about a SQL Server instance: server name, numeric version, edition, instance name
' and full version string. VersionDS maps the numeric version to a release name, and ToString
' joins that with the edition, instance and full version for display. Every constructor chains to
' the five-argument one, defaulting the server to ".", the version to 0 and the other strings to
' empty.
Namespace Sql
	Public Class clSQLServerInfo
		Public Property Server As String
		Public Property Version As Integer
		Public ReadOnly Property VersionDS As String
			Get
				If Version = 700 Then Return "7"
				If Version = 800 Then Return "2000"
				If Version = 900 Then Return "2005"
				If Version = 1000 Then Return "2008"
				If Version = 1050 Then Return "2008 R2"
				If Version = 1100 Then Return "2012"
				If Version = 1200 Then Return "2014"
				If Version = 1300 Then Return "2016"
				If Version = 1400 Then Return "2017"
				If Version = 1500 Then Return "2019"
				If Version = 1600 Then Return "2022"
				' Any unlisted value falls through to this line, including the constructors'
				' default of 0, which yields "(null) 0".
				Return $"(null) {Version}"
			End Get
		End Property
		Public Property Edition As String
		Public Property InstanceName As String
		Public Property CompleteVersion As String
		Public Sub New()
			Me.New(".", 0, String.Empty, String.Empty, String.Empty)
		End Sub
		Public Sub New(sNewServer As String)
			Me.New(sNewServer, 0, String.Empty, String.Empty, String.Empty)
		End Sub
		Public Sub New(iNewVersion As Integer, sNewEdition As String)
			Me.New(".", iNewVersion, sNewEdition, String.Empty, String.Empty)
		End Sub
		Public Sub New(iNewVersion As Integer, sNewEdition As String, sNewInstanceName As String)
			Me.New(".", iNewVersion, sNewEdition, sNewInstanceName, String.Empty)
		End Sub
		Public Sub New(iNewVersion As Integer, sNewEdition As String, sNewInstanceName As String, sNewCompleteVersion As String)
			Me.New(".", iNewVersion, sNewEdition, sNewInstanceName, sNewCompleteVersion)
		End Sub
		Public Sub New(sNewServer As String, iNewVersion As Integer)
			Me.New(sNewServer, iNewVersion, String.Empty, String.Empty, String.Empty)
		End Sub
		Public Sub New(sNewServer As String, iNewVersion As Integer, sNewEdition As String, sNewInstanceName As String, sNewCompleteVersion As String)
			Server = sNewServer
			Version = iNewVersion
			Edition = sNewEdition
			InstanceName = sNewInstanceName
			CompleteVersion = sNewCompleteVersion
		End Sub
		Public Overrides Function ToString() As String
			' With Version 1300, Edition "Standard", InstanceName "MAIN" and CompleteVersion
			' "13.0.1" this gives "SQL Server 2016 Standard: MAIN (13.0.1)".
			Return $"SQL Server {VersionDS} {Edition}: {InstanceName} ({CompleteVersion})"
		End Function

	End Class
End Namespace
