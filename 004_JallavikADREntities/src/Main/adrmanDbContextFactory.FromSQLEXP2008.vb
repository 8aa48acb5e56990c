Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Sql

Namespace Main

	''' <summary>
	''' Creates adrman contexts and brings the database schema up to date on SQL Server.
	''' </summary>
	Public Class adrmanDbContextFactory
		Inherits DbContextFactory(Of adrman)

#Region " Public Constructors "
		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Costruttore base
		''' </summary>
		''' <param name="cParentNew">Entity framework context parent</param>
		''' <remarks>
		''' <example>
		'''   <code lang="Visual Basic" escaped="true">myContext = myObject.CreateNew()</code>
		''' </example>
		''' </remarks>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByRef cParentNew As clConnectionManager)
			MyBase.New(cParentNew)

			Initialize()
		End Sub

#End Region

#Region " Overrides "
		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Crea un nuovo DBContext
		''' </summary>
		''' <param name="cConnectionMan">Gestore della connessione</param>
		''' <returns>L'istanza appena creata</returns>
		''' <remarks>
		''' <example>
		''' <code lang="Visual Basic" escaped="true">myDBContext = cDBContextFactory.Create(New clConnectionManager())</code>
		''' </example>
		''' </remarks>
		''' -----------------------------------------------------------------------------
		Public Overrides Function Create(ByRef cConnectionMan As clConnectionManager) As adrman
			Return New adrman(cConnectionMan)
		End Function

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Lancia gli aggiornamenti del database
		''' </summary>
		''' <param name="cConnectionMan">Gestione della connessione</param>
		''' <returns>Valore booleano che indica il risultato</returns>
		''' <remarks>
		''' <example>
		''' <code lang="Visual Basic" escaped="true">Call New cDBContextFactory().RunUpdates(New clConnectionManager())</code>
		''' </example>
		''' </remarks>
		''' -----------------------------------------------------------------------------
		Public Overrides Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean
			Dim bResult As Boolean = False

			' Only database types ordered at or after SQLEXP2008 are migrated; every other type
			' skips migration and still reports success.
			If cConnectionMan.DatabaseType >= DatabaseType.SQLEXP2008 Then
				' The initializer is static per context type, so it is set only for this run.
				Database.SetInitializer(New MigrateDatabaseToLatestVersion(Of adrman, Migrations.Configuration)())
				' Initialize(False) does nothing if this context type was already initialized in
				' this application domain.
				Call New adrman(cConnectionMan).Database.Initialize(False)
				' Clearing it keeps contexts created later from running migrations or model
				' checks.
				Database.SetInitializer(Of adrman)(Nothing)

				bResult = True
			Else
				bResult = True
			End If

			Return bResult
		End Function

#End Region

	End Class

End Namespace
