' Extends the framework console with its own proNdjRedemo step and a Nduja instance built on first
' use. When the base step returns 0, it selects the "adrman" connection profile and reads its
' database type and connection settings from the registry. It then installs the adrman context
' factory as the shared default and calls ResetDemoKey with Nduja. A non-zero base result is
' passed through unchanged; 3 means the registry settings could not be loaded, and 4 means
' ResetDemoKey returned False.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.Alfred
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.ADR.Entities
Imports Jallavik.Framework.App

Namespace App

	Friend Class ADRConsole
		Inherits Framework.Core.ConsoleSupport.BaseConsole


#Region " Locals "

		''' <summary>
		''' Filled on the first read of Nduja and reused after that.
		''' </summary>
		Private cNduja As absNduja

#End Region


#Region " Protected Properties "

		Protected Overrides ReadOnly Property Nduja() As Framework.Nduja.Core.absNduja
			Get
				' Initialised with the current app's ADRInternal only once; later reads return the
				' same instance.
				If cNduja Is Nothing Then
					cNduja = New clNduja()
					cNduja.Init(BaseApp(Of ADRApp).Current.ADRInternal)
				End If

				Return cNduja
			End Get
		End Property

#End Region


#Region " Protected Methods "

		Protected Overrides Function proNdjRedemo(ByVal sPassword As String) As Integer
			Dim iRes As Integer = MyBase.proNdjRedemo(sPassword)
			If (iRes = 0) Then
				Dim oApp As ADRApp = BaseApp(Of ADRApp).Current
				' Set before the lookup below, which is keyed by it, and reused in the error
				' message.
				oApp.ConnectionKey = "adrman"

				Dim oConnMan As clConnectionManager = oApp.ConnectionMan(oApp.ConnectionKey)
				Dim enDBType = oConnMan.LoadDatabaseTypeFromRegistry()
				oConnMan.DatabaseType = enDBType
				If oConnMan.LoadFromRegistry Then
					' Shared property, so it changes the default for every connection manager, and
					' it is only set once the registry settings have loaded.
					clConnectionManager.DbContextFactoryDefaultType = GetType(Main.adrmanDbContextFactory)
					If Not (oApp.ResetDemoKey(Me.Nduja)) Then
						iRes = 4
						WriteError(enGlobalLoggerSeverity.Critical, "An unexpected error occurred when trying to save the configuration.")
					Else
						WriteError(enGlobalLoggerSeverity.Info, "The Demo period has been reset successfully.")
					End If
				Else
					iRes = 3
					WriteError(enGlobalLoggerSeverity.Critical, String.Format("Database connection error.{0}The connection string for profile '{1}' is missing or not valid.", Environment.NewLine, oApp.ConnectionKey))
				End If
			End If
			Return iRes
		End Function

#End Region


#Region " Constructors "

		''' <summary>
		''' Creates a new instance of the ADR console.
		''' </summary>
		''' <param name="args">An array containing the command line arguments.</param>
		Public Sub New(ByVal args As String())
			MyBase.New(args)
		End Sub

#End Region

	End Class

End Namespace
