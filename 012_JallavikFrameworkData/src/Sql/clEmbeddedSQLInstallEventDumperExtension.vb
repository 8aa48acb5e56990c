' Adds a SQL Server section to event dumps by listing the instances that
' clEmbeddedSQLInstall.EnumerateSQLServerInfo finds in the registry. The dump calls WriteHandler
' to get text output and GetHandler to get nested dictionaries, and the Parent dumper supplies the
' formatting helpers for both. Each handler creates its own clEmbeddedSQLInstall, so no state is
' shared between calls. Any exception is recorded in the output, and the handler then returns
' False.
Imports System
Imports System.Text
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Log.EventDumper

Namespace Sql

Public Class clEmbeddedSQLInstallEventDumperExtension
	Inherits absEventDumperExtensionBase

#Region " Properties "

	Public Overrides ReadOnly Property Order() As Integer
		Get
			Return 20
		End Get
	End Property

#End Region

#Region " Event Handlers "

	Public Overrides ReadOnly Property WriteHandler() As EventDumperWriteHandler
		Get
			Return AddressOf EventDumper_Write
		End Get
	End Property

	Public Overrides ReadOnly Property GetHandler() As EventDumperGetHandler
		Get
			Return AddressOf EventDumper_Get
		End Get
	End Property

#End Region

#Region " Methods "

	Private Function EventDumper_Write(ByRef sbTarget As System.Text.StringBuilder) As Boolean

		Dim boHasMoreData As Boolean = True

		Try
			' The title goes out before enumeration, so the section header still appears when the
			' registry read throws.
			Parent.AppendDumpTitle(sbTarget, "SQL Server Data", "clEmbeddedSQLInstallEventDumperExtension")

			'get instance information
			Dim clEmbSqlInst As New Jallavik.Framework.Data.Sql.clEmbeddedSQLInstall()
			Dim lisSQLVersions As IList(Of clSQLServerInfo) = clEmbSqlInst.EnumerateSQLServerInfo()
			If lisSQLVersions IsNot Nothing AndAlso lisSQLVersions.Count > 0 Then
				Dim iGroup As Integer = 0
				For Each infItem As clSQLServerInfo In lisSQLVersions
					' A blank separator goes only before the second and later instances, so the
					' first group has no leading gap.
					If iGroup > 0 Then
						Parent.AppendDumpData(sbTarget)
					End If
					Parent.AppendDumpData(sbTarget, infItem.ToString)
					Parent.AppendDumpData(sbTarget, "Server", infItem.Server)
					Parent.AppendDumpData(sbTarget, "Instance Name", infItem.InstanceName)
					Parent.AppendDumpData(sbTarget, "Version", infItem.Version.ToString)
					Parent.AppendDumpData(sbTarget, "Edition", infItem.Edition)
					Parent.AppendDumpData(sbTarget, "Complete Version", infItem.CompleteVersion)
					iGroup += 1
				Next
			Else
				' A missing registry root or no matching subkeys gives an empty list, which is
				' shown as a placeholder row rather than omitted.
				Parent.AppendDumpData(sbTarget, "Cannot find data", String.Empty)
			End If

		Catch ex As Exception
			Parent.AppendDumpException(sbTarget, ex, "SQL Server Dumper Extension Exception")
			boHasMoreData = False
		End Try

		Return boHasMoreData

	End Function

	Private Function EventDumper_Get(ByRef dicTarget As Dictionary(Of String, Object)) As Boolean

		Dim boHasMoreData As Boolean = True

		Try
			Dim clEmbSqlInst As New Jallavik.Framework.Data.Sql.clEmbeddedSQLInstall()
			Dim lisSQLVersions As IList(Of clSQLServerInfo) = clEmbSqlInst.EnumerateSQLServerInfo()

			If lisSQLVersions IsNot Nothing AndAlso lisSQLVersions.Count > 0 Then
				' With two instances, this produces "lisSQLServer.Count"=2 plus the keys
				' "lisSQLServer(0)" and "lisSQLServer(1)", each holding a five-entry dictionary.
				dicTarget.Add("lisSQLServer.Count", lisSQLVersions.Count)
				Dim iGroup As Integer = 0
				For Each infItem As clSQLServerInfo In lisSQLVersions
					Dim dicGroup As New Dictionary(Of String, Object)(5)
					dicGroup.Add("Server", infItem.Server)
					dicGroup.Add("InstanceName", infItem.InstanceName)
					dicGroup.Add("Version.ToString", infItem.Version.ToString)
					dicGroup.Add("Edition", infItem.Edition)
					dicGroup.Add("CompleteVersion", infItem.CompleteVersion)
					dicTarget.Add("lisSQLServer(" & iGroup & ")", dicGroup)
					iGroup += 1
				Next
			Else
				dicTarget.Add("lisSQLServer.Count", 0)
			End If

		Catch ex As Exception
			' Entries added before the failure stay in dicTarget next to the exception text.
			boHasMoreData = False
			dicTarget.Add("lisSQLServer.Exception", ex.ToString)
		End Try

		Return boHasMoreData

	End Function

#End Region

#Region " Constructors "

	Public Sub New(ByVal cParentNEW As clEventDumper)
		MyBase.New(cParentNEW)
	End Sub

#End Region

End Class

End Namespace
