' Provides data-access helpers that share one assistant per configuration string. Each assistant
' lazily creates data objects by table name and keeps them in its own cache. Every public method
' takes a data object from that cache and builds a DataObjectCommand that names an operation and
' the tables it touches. It then sets load parameters and runs Fill, Execute or Update against a
' caller-supplied DataSet. Several methods first load a missing key row, then run the command, and
' write back only what they loaded themselves. Exceptions are logged to the global logger and
' turned into False, Nothing, Guid.Empty or an empty string, except where a caller asks for them
' to be rethrown.
Imports Jallavik.Macchine.Core
Imports System.Data.Common
Imports System.Drawing
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.Export.HTML.Tips

Namespace Global.Jallavik.Macchine.App
	''' <summary>
	''' Callers normally get an instance through one of the shared Instance properties, so that all
	''' code using the same configuration string shares one data-object cache.
	''' </summary>
	Public Class DataObjectFactoryAssistant

#Region " singleton "

		''' <summary>
		''' Shared across all callers and keyed by configuration string. It is created on the first
		''' Instance call and then only grows, because nothing here removes entries.
		''' </summary>
		Private Shared dicInstances As Dictionary(Of String, DataObjectFactoryAssistant)

		''' <summary>
		''' Returns the cached assistant for this configuration or creates one through New(String),
		''' which builds its own DataObjectFactory. For example, a first call with "A" creates the
		''' dictionary {A}. A later call with "B" misses in TryGetValue and adds B. A third call
		''' with "A" returns the first object again. A dictionary that is Nothing or empty is
		''' replaced outright.
		''' </summary>
		Public Shared ReadOnly Property Instance(ByVal sConfiguration As String) As DataObjectFactoryAssistant
			Get
				Dim clRes As DataObjectFactoryAssistant = Nothing
				If (Not dicInstances Is Nothing) AndAlso (dicInstances.Count > 0) Then
					If Not dicInstances.TryGetValue(sConfiguration, clRes) Then
						clRes = New DataObjectFactoryAssistant(sConfiguration)
						dicInstances.Add(sConfiguration, clRes)
					End If
				Else
					clRes = New DataObjectFactoryAssistant(sConfiguration)
					dicInstances = New Dictionary(Of String, DataObjectFactoryAssistant) From {
						{sConfiguration, clRes}
					}
				End If
				Return clRes
			End Get
		End Property

		''' <summary>
		''' Same lookup as the string overload, but keyed by cFactory.Configuration. When an
		''' assistant already exists under that key, it is returned as is, and the factory passed in
		''' is not used.
		''' </summary>
		Public Shared ReadOnly Property Instance(ByVal cFactory As DataObjectFactory) As DataObjectFactoryAssistant
			Get
				Dim clRes As DataObjectFactoryAssistant = Nothing
				If (Not dicInstances Is Nothing) AndAlso (dicInstances.Count > 0) Then
					If Not dicInstances.TryGetValue(cFactory.Configuration, clRes) Then
						clRes = New DataObjectFactoryAssistant(cFactory)
						dicInstances.Add(cFactory.Configuration, clRes)
					End If
				Else
					clRes = New DataObjectFactoryAssistant(cFactory)
					dicInstances = New Dictionary(Of String, DataObjectFactoryAssistant) From {
						{cFactory.Configuration, clRes}
					}
				End If
				Return clRes
			End Get
		End Property

#End Region

#Region " Properties "

		''' <summary>
		''' Set only by the constructor. Every data object in the cache below is created from it.
		''' </summary>
		Private cFactory As DataObjectFactory
		Public ReadOnly Property Factory() As DataObjectFactory
			Get
				Return cFactory
			End Get
		End Property

		''' <summary>
		''' Per-instance cache of data objects keyed by table name. It stays Nothing until the first
		''' lookup.
		''' </summary>
		Private dicDataObjectInstanceCache As Dictionary(Of String, IDataObject(Of DataSet))
		''' <summary>
		''' Default indexed property, so the methods below write
		''' DataObjectInstanceCache("norPericolo") to get a data object. It returns Nothing when
		''' there is no factory. A key that is missing or mapped to Nothing triggers a new
		''' Factory.Create call, so a failed creation is retried on the next lookup.
		''' </summary>
		Default Public ReadOnly Property DataObjectInstanceCache(ByVal sTableName As String) As IDataObject(Of DataSet)
			Get
				Dim clRes As IDataObject(Of DataSet) = Nothing
				If (Not Factory Is Nothing) Then
					If (dicDataObjectInstanceCache Is Nothing) Then
						clRes = Factory.Create(Of DataSet)(sTableName)
						dicDataObjectInstanceCache = New Dictionary(Of String, IDataObject(Of DataSet)) From {
							{sTableName, clRes}
						}
					ElseIf (Not dicDataObjectInstanceCache.TryGetValue(sTableName, clRes) OrElse clRes Is Nothing) Then
						' The indexer assignment either adds the key or overwrites a stored
						' Nothing.
						clRes = Factory.Create(Of DataSet)(sTableName)
						dicDataObjectInstanceCache(sTableName) = clRes
					End If
				End If
				Return clRes
			End Get
		End Property

#End Region

#Region " norPericolo "

		''' <summary>
		''' Passes an empty locale, so the command gets no Locale configuration entry.
		''' </summary>
		Public Function SyncPericoliByRaccolta(ByVal ds As DataSet, ByVal sRaccolta As String) As Boolean
			Return SyncPericoliByRaccoltaAndLocale(ds, sRaccolta, String.Empty)
		End Function

		''' <summary>
		''' Merges the norPericolo rows of one raccolta into ds. The result is True as soon as Fill
		''' returns without throwing, whether or not any rows came back. It is False when the data
		''' object is missing or an exception was logged.
		''' </summary>
		Public Function SyncPericoliByRaccoltaAndLocale(ByVal ds As DataSet, ByVal sRaccolta As String, ByVal sLocale As String) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norPericolo")
				If Not oDao Is Nothing Then
					Using ocmd As DataObjectCommand = New DataObjectCommand("FillByRaccoltaAndLocale", sRaccolta, "norPericolo")
						' No clearing and LoadOption.PreserveChanges mean rows already in ds stay.
						' For rows that match, the incoming values replace only the original
						' version, so the caller's pending edits survive the merge.
						ocmd.LoadParameters.ClearBeforeFill = False
						ocmd.LoadParameters.FillLoadOption = LoadOption.PreserveChanges
						' Locale is added only when a value is given. An empty string leaves the
						' key unset rather than set to "".
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters.Configuration("Locale") = sLocale
						End If
						ocmd.LoadParameters.Configuration("Master") = "MASTER"
						oDao.Fill(ds, ocmd)
					End Using
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' With no raccolta and locale "*", the full overload sends a Nothing key and Locale "*".
		''' </summary>
		Public Function SyncRiepilogoRaccoltePericoli(ByVal ds As DataSet) As Boolean
			Return SyncRiepilogoRaccoltePericoli(ds, String.Empty, "*")
		End Function

		Public Function SyncRiepilogoRaccoltePericoli(ByVal ds As DataSet, ByVal sLocale As String) As Boolean
			' The locale is upper-cased with invariant rules before forwarding, so "it" is sent as
			' "IT".
			Return SyncRiepilogoRaccoltePericoli(ds, String.Empty, sLocale.ToUpperInvariant)
		End Function

		''' <summary>
		''' Runs FillRaccolte through Execute rather than Fill, with ClearBeforeFill True, so the
		''' affected tables are emptied before loading. An empty or Nothing raccolta becomes a
		''' Nothing key.
		''' </summary>
		Public Function SyncRiepilogoRaccoltePericoli(ByVal ds As DataSet, ByVal sRaccolta As String, ByVal sLocale As String) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norPericolo")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("FillRaccolte", If(String.IsNullOrEmpty(sRaccolta), Nothing, sRaccolta), "norPericolo")
						ocmd.LoadParameters.ClearBeforeFill = True
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters().Configuration("Locale") = sLocale
						End If
						oDao.Execute(ds, ocmd)
					End Using
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Runs GenerateShadowFromMaster on norPericolo and Statistiche, merging with
		''' PreserveChanges, and returns the row the command leaves in ReturnValue. If ReturnValue
		''' is not a norPericoloRow, the CType throws, the catch logs it, and the result is Nothing.
		''' The result is also Nothing when the data object is missing.
		''' </summary>
		Public Function GenerateShadowFromMaster(ByVal ds As DataSet, ByVal rowPericoloMaster As cemfuDataSet.norPericoloRow) As cemfuDataSet.norPericoloRow
			Dim rowRes As cemfuDataSet.norPericoloRow = Nothing
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norPericolo")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("GenerateShadowFromMaster", rowPericoloMaster, "norPericolo", "Statistiche")
						ocmd.LoadParameters.ClearBeforeFill = False
						ocmd.LoadParameters.FillLoadOption = LoadOption.PreserveChanges
						oDao.Execute(ds, ocmd)
						rowRes = CType(ocmd.ReturnValue, cemfuDataSet.norPericoloRow)
					End Using
				End If
			Catch ex As Exception
				rowRes = Nothing
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return rowRes
		End Function

		''' <summary>
		''' Success is judged only by the shadow row's RowState after the command runs. If the
		''' command leaves the row in any state other than Deleted, the result is False even though
		''' no exception occurred.
		''' </summary>
		Public Function RemoveNotReferencedRecord(ByVal ds As DataSet, ByVal rowPericoloShadow As cemfuDataSet.norPericoloRow) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norPericolo")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("RemoveUnUsedShadow", rowPericoloShadow, "norPericolo", "Statistiche")
						oDao.Execute(ds, ocmd)
					End Using
					boRes = (rowPericoloShadow.RowState = DataRowState.Deleted)
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

#End Region

#Region " norCartello "

		''' <summary>
		''' Same as the norPericolo version, but for norCartello together with its fraBLOB rows.
		''' </summary>
		Public Function SyncCartelliByRaccolta(ByVal ds As DataSet, ByVal sRaccolta As String) As Boolean
			Return SyncCartelliByRaccoltaAndLocale(ds, sRaccolta, String.Empty)
		End Function

		''' <summary>
		''' The command carries two tables, and each one has its own load parameters. Settings made
		''' on LoadParameters apply to norCartello. Settings for fraBLOB are made separately through
		''' LoadParameters("fraBLOB").
		''' </summary>
		Public Function SyncCartelliByRaccoltaAndLocale(ByVal ds As DataSet, ByVal sRaccolta As String, ByVal sLocale As String) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norCartello")
				If Not oDao Is Nothing Then
					Using ocmd As DataObjectCommand = New DataObjectCommand("FillByRaccoltaAndLocale", sRaccolta, "norCartello", "fraBLOB")
						ocmd.LoadParameters.ClearBeforeFill = False
						ocmd.LoadParameters.FillLoadOption = LoadOption.PreserveChanges
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters.Configuration("Locale") = sLocale
						End If
						' The fraBLOB rows are also merged without clearing and with
						' PreserveChanges, and they get the "Lite" = "LITE" configuration entry.
						ocmd.LoadParameters("fraBLOB").ClearBeforeFill = False
						ocmd.LoadParameters("fraBLOB").FillLoadOption = LoadOption.PreserveChanges
						ocmd.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"
						' Locale has to be set a second time for fraBLOB, because the norCartello
						' setting above does not carry over to it.
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters("fraBLOB").Configuration("Locale") = sLocale
						End If
						oDao.Fill(ds, ocmd)
					End Using
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Defaults to no raccolta and locale "*", as in the norPericolo summary.
		''' </summary>
		Public Function SyncRiepilogoRaccolteCartelli(ByVal ds As DataSet) As Boolean
			Return SyncRiepilogoRaccolteCartelli(ds, String.Empty, "*")
		End Function

		Public Function SyncRiepilogoRaccolteCartelli(ByVal ds As DataSet, ByVal sLocale As String) As Boolean
			Return SyncRiepilogoRaccolteCartelli(ds, String.Empty, sLocale.ToUpperInvariant)
		End Function

		''' <summary>
		''' Same pattern as the norPericolo summary: Execute FillRaccolte with clearing, and an
		''' empty raccolta sent as Nothing.
		''' </summary>
		Public Function SyncRiepilogoRaccolteCartelli(ByVal ds As DataSet, ByVal sRaccolta As String, ByVal sLocale As String) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norCartello")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("FillRaccolte", If(String.IsNullOrEmpty(sRaccolta), Nothing, sRaccolta), "norCartello")
						ocmd.LoadParameters.ClearBeforeFill = True
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters().Configuration("Locale") = sLocale
						End If
						oDao.Execute(ds, ocmd)
					End Using
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' The norCartello shadow also touches fraBLOB, whose load parameters are set separately,
		''' with Lite and PreserveChanges. The returned row comes from ReturnValue, and a wrong type
		''' leads to Nothing through the catch.
		''' </summary>
		Public Function GenerateShadowFromMaster(ByVal ds As DataSet, ByVal rowCartelloMaster As cemfuDataSet.norCartelloRow) As cemfuDataSet.norCartelloRow
			Dim rowRes As cemfuDataSet.norCartelloRow = Nothing
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norCartello")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("GenerateShadowFromMaster", rowCartelloMaster, "norCartello", "fraBLOB", "Statistiche")
						ocmd.LoadParameters.ClearBeforeFill = False
						ocmd.LoadParameters.FillLoadOption = LoadOption.PreserveChanges
						ocmd.LoadParameters("fraBLOB").ClearBeforeFill = False
						ocmd.LoadParameters("fraBLOB").FillLoadOption = LoadOption.PreserveChanges
						ocmd.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"
						oDao.Execute(ds, ocmd)
						rowRes = CType(ocmd.ReturnValue, cemfuDataSet.norCartelloRow)
					End Using
				End If
			Catch ex As Exception
				rowRes = Nothing
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return rowRes
		End Function

		''' <summary>
		''' As with norPericolo, success means the shadow row ended up Deleted. This command also
		''' names fraBLOB and Statistiche.
		''' </summary>
		Public Function RemoveNotReferencedRecord(ByVal ds As DataSet, ByVal rowCartelloShadow As cemfuDataSet.norCartelloRow) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("norCartello")
				If Not oDao Is Nothing Then
					Using ocmd As New DataObjectCommand("RemoveUnUsedShadow", rowCartelloShadow, "norCartello", "fraBLOB", "Statistiche")
						oDao.Execute(ds, ocmd)
					End Using
					boRes = (rowCartelloShadow.RowState = DataRowState.Deleted)
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Removes a fraBLOB row through the fraBLOB data object, using the cartello row as the
		''' command key.
		''' </summary>
		Public Function RemoveNotReferencedRecord(ByVal ds As DataSet, ByVal rowBLOB As cemfuDataSet.fraBLOBRow, ByVal rowCartello As cemfuDataSet.norCartelloRow) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("fraBLOB")
				' Runs only when rowCartello's related fraBLOBRow is the very same object as
				' rowBLOB (reference comparison). Otherwise it returns False without executing
				' anything.
				If (Not oDao Is Nothing) AndAlso (rowCartello.fraBLOBRow Is rowBLOB) Then
					Using ocmd As New DataObjectCommand("RemoveUnUsedCartelloBLOB", rowCartello, "fraBLOB", "Statistiche")
						oDao.Execute(ds, ocmd)
					End Using
					boRes = (rowBLOB.RowState = DataRowState.Deleted)
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

#End Region

#Region " Schema "

		''' <summary>
		''' No locale and no dictionary, so only the clearing Fill runs.
		''' </summary>
		Public Function SyncSchemi(ByVal ds As DataSet) As Boolean
			Return SyncSchemi(ds, String.Empty, Nothing)
		End Function

		Public Function SyncSchemi(ByVal ds As DataSet, ByVal sLocale As String) As Boolean
			Return SyncSchemi(ds, sLocale, Nothing)
		End Function

		''' <summary>
		''' The dictionary is passed ByRef through the overloads, but none of them assigns a new
		''' dictionary to it.
		''' </summary>
		Public Function SyncSchemi(ByVal ds As DataSet, ByRef dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean
			Return SyncSchemi(ds, String.Empty, dicTipoSchemaProcessi)
		End Function

		''' <summary>
		''' Uses the data object cached under "docFTVR.SCX". It first runs a clearing Fill of
		''' docFTVR, FascicoloTecnico and Statistiche with no key (KeyType Unknown). Then, only when
		''' a dictionary is supplied, it runs LoadTipoSchemaProcesso. The result is True once both
		''' steps finish.
		''' </summary>
		Public Function SyncSchemi(ByVal ds As DataSet, ByVal sLocale As String, ByRef dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTVR.SCX")
				If Not oDao Is Nothing Then
#Region " Fill SCX "
					Using ocmd As New DataObjectCommand("Fill", Nothing, "docFTVR", "FascicoloTecnico", "Statistiche") With {
						.KeyType = enKeyType.Unknown
					}
						ocmd.LoadParameters.ClearBeforeFill = True
						If Not String.IsNullOrEmpty(sLocale) Then
							ocmd.LoadParameters().Configuration("Locale") = sLocale
						End If
						oDao.Fill(ds, ocmd)
					End Using
#End Region
					' The dictionary is handed to the command as ReturnValue and is not read back
					' afterwards. Anything the command produces has to arrive through that
					' dictionary object.
					If Not dicTipoSchemaProcessi Is Nothing Then
						Using ocmd As New DataObjectCommand("LoadTipoSchemaProcesso", Nothing, "docFTVR", "norPericoloGruppoView") With {
							.KeyType = enKeyType.Unknown,
							.ReturnValue = dicTipoSchemaProcessi
						}
							oDao.Execute(ds, ocmd)
						End Using
					End If
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Loads defaults by passing boLoadDefault = True.
		''' </summary>
		Public Function SyncSchemaProcessoMarcatura(ByVal dsCEM As cemfuDataSet, ByVal gGUIDSchemaVR As Guid) As DataSet
			Return SyncSchemaProcessoMarcatura(dsCEM, gGUIDSchemaVR, True)
		End Function

		''' <summary>
		''' Works in two steps. First it makes sure the docFTVR row for gGUIDSchemaVR is in dsCEM,
		''' loading it (with FascicoloTecnico and Statistiche) without clearing if it is missing.
		''' Then it runs LoadTipoSchemaProcesso and returns the DataSet the command puts in
		''' ReturnValue. The result is Nothing if the row still cannot be found, if ReturnValue is
		''' not a DataSet, or if an exception was logged.
		''' </summary>
		Public Function SyncSchemaProcessoMarcatura(ByVal dsCEM As cemfuDataSet, ByVal gGUIDSchemaVR As Guid, ByVal boLoadDefault As Boolean) As DataSet
			Dim dsRes As DataSet = Nothing
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTVR")
				If Not oDao Is Nothing Then
#Region " Fill VR if missing "
					Dim rowSchemaVR As cemfuDataSet.docFTVRRow = dsCEM.docFTVR.FindByGUID(gGUIDSchemaVR)
					If rowSchemaVR Is Nothing Then
						Using ocmd As New DataObjectCommand("FillSchemaVR", gGUIDSchemaVR, "docFTVR", "FascicoloTecnico", "Statistiche") With {
							.KeyType = enKeyType.Item
						}
							ocmd.LoadParameters.ClearBeforeFill = False
							ocmd.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
							oDao.Fill(dsCEM, ocmd)
						End Using
						' A second lookup is needed because Fill only adds rows to the table. If
						' the store has no such row, rowSchemaVR stays Nothing and the method
						' returns Nothing.
						rowSchemaVR = dsCEM.docFTVR.FindByGUID(gGUIDSchemaVR)
					End If
#End Region
					If Not rowSchemaVR Is Nothing Then
						Using ocmd As New DataObjectCommand("LoadTipoSchemaProcesso", gGUIDSchemaVR, "docFTVR") With {
							.KeyType = enKeyType.Item,
							.ReturnValue = Nothing
						}
							' The NoDefault key is set only when defaults are not wanted. With
							' boLoadDefault True the key is left out entirely.
							If Not boLoadDefault Then
								ocmd.LoadParameters.Configuration("NoDefault") = "NoDefault"
							End If
							oDao.Execute(dsCEM, ocmd)
							' The TypeOf test is already False for Nothing, so the TryCast that
							' follows always succeeds.
							If Not ocmd.ReturnValue Is Nothing AndAlso TypeOf ocmd.ReturnValue Is DataSet Then
								dsRes = TryCast(ocmd.ReturnValue, DataSet)
							End If
						End Using
					End If
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				dsRes = Nothing
			End Try
			Return dsRes
		End Function

		''' <summary>
		''' Like SyncSchemaProcessoMarcatura, it first loads the docFTVR row if missing, then hands
		''' dsProcessoMarcatura to SaveTipoSchemaProcesso through ReturnValue. boAttach records
		''' whether the row was loaded here. Only in that case is docFTVR written back with
		''' UpdateSchemaVR. A row the caller already had stays pending in dsCEM for the caller to
		''' save.
		''' </summary>
		Public Function SaveSchemaProcessoMarcatura(ByVal dsCEM As cemfuDataSet, ByVal gGUIDSchemaVR As Guid, ByVal dsProcessoMarcatura As DataSet) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTVR")
				If Not oDao Is Nothing Then
#Region " Fill VR if missing "
					Dim rowSchemaVR As cemfuDataSet.docFTVRRow = dsCEM.docFTVR.FindByGUID(gGUIDSchemaVR)
					Dim boAttach As Boolean = False
					If rowSchemaVR Is Nothing Then
						Using ocmd As New DataObjectCommand("FillSchemaVR", gGUIDSchemaVR, "docFTVR", "Statistiche") With {
							.KeyType = enKeyType.Item
						}
							ocmd.LoadParameters.ClearBeforeFill = False
							oDao.Fill(dsCEM, ocmd)
						End Using
						rowSchemaVR = dsCEM.docFTVR.FindByGUID(gGUIDSchemaVR)
						boAttach = True
					End If
#End Region
					If Not rowSchemaVR Is Nothing Then
						Using ocmd As New DataObjectCommand("SaveTipoSchemaProcesso", gGUIDSchemaVR, "docFTVR") With {
							.KeyType = enKeyType.Item,
							.ReturnValue = dsProcessoMarcatura
						}
							oDao.Execute(dsCEM, ocmd)
							' Passing Nothing is treated as a clear. Success then means
							' GruppoTematico is null after the command. With a DataSet, success
							' means the command left a non-Nothing ReturnValue.
							If dsProcessoMarcatura Is Nothing Then
								boRes = rowSchemaVR.IsGruppoTematicoNull
							Else
								boRes = (Not ocmd.ReturnValue Is Nothing)
							End If
						End Using
						' Example: the row was not in dsCEM, so boAttach is True. The save
						' succeeds, UpdateSchemaVR persists docFTVR and Statistiche, and the
						' method returns True. If the save fails, no Update runs.
						If boRes Then
							If boAttach Then
								Using ocmd As New DataObjectCommand("UpdateSchemaVR", gGUIDSchemaVR, "docFTVR", "Statistiche") With {
									.KeyType = enKeyType.Item
								}
									oDao.Update(dsCEM, ocmd)
								End Using
								boRes = True
							End If
						End If
					End If
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				boRes = False
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Builds an HTML tooltip for a FascicoloTecnico row. It loads the row together with its
		''' docFTVR scheda tables when it is not in dsCEM, formats it with
		''' clFascicoloTecnicoPreviewHTML, and wraps the markup in html/body. It returns an empty
		''' string for a Nothing dataset, Guid.Empty, a row that cannot be found, empty formatted
		''' text, or a logged exception.
		''' </summary>
		Public Function GetSchemaToolTip(ByRef dsCEM As cemfuDataSet, ByVal gGUIDSchemaVR As Guid) As String
			Dim oBuilder As StringBuilder = Nothing
			Try
				If Not dsCEM Is Nothing Then
					If (gGUIDSchemaVR <> Guid.Empty) Then
						Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = dsCEM.FascicoloTecnico.FindByGUID(gGUIDSchemaVR)
						If rowFT Is Nothing Then
							Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTVR")
							Using ocmd As New DataObjectCommand("FillSchemaVR", gGUIDSchemaVR, "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo", "FascicoloTecnico") With {
								.KeyType = enKeyType.Item
							}
								' No clearing for any table, so rows the caller already has in
								' dsCEM are kept.
								ocmd.LoadParameters.ClearBeforeFill = False
								ocmd.LoadParameters("FascicoloTecnico").ClearBeforeFill = False
								oDao.Fill(dsCEM, ocmd)
							End Using
							rowFT = dsCEM.FascicoloTecnico.FindByGUID(gGUIDSchemaVR)
						End If
						If Not rowFT Is Nothing Then
#Region " Build ToolTip "
							Dim sFormatted As String = New clFascicoloTecnicoPreviewHTML(Of cemfuDataSet.FascicoloTecnicoRow)().ToFormattedString(rowFT)
							If Not String.IsNullOrEmpty(sFormatted) Then
								oBuilder = New StringBuilder("<html><body>")
								' The wrapper div gets the class "htmltooltip" and the default
								' inline style from absPreviewHTML, so the tooltip is styled
								' without an external stylesheet.
								oBuilder.AppendFormat("<div class=""{0}"" style=""{1}"">", "htmltooltip", absPreviewHTML(Of DataRow).DefaultClassInLineStyle)
								oBuilder.AppendLine(sFormatted)
								oBuilder.AppendLine("</body></html>")
							End If
#End Region
						End If
					End If
				End If
			Catch ex As Exception
				oBuilder = Nothing
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			If Not oBuilder Is Nothing Then
				Return oBuilder.ToString
			Else
				Return String.Empty
			End If

		End Function

#End Region

#Region " Macchina Processo Marcatura "

		''' <summary>
		''' Same two-step pattern as the docFTVR version, but keyed on a Macchina row. It first
		''' loads Macchina and Statistiche if missing, then returns the DataSet that
		''' LoadTipoSchemaProcesso leaves in ReturnValue, or Nothing. There is no NoDefault option
		''' here.
		''' </summary>
		Public Function SyncMacchinaProcessoMarcatura(ByVal dsCEM As cemfuDataSet, ByVal gGUIDMacchina As Guid) As DataSet
			Dim dsRes As DataSet = Nothing
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("Macchina")
				If Not oDao Is Nothing Then
#Region " Fill VR if missing "
					Dim rowMacchina As cemfuDataSet.MacchinaRow = dsCEM.Macchina.FindByGUID(gGUIDMacchina)
					If rowMacchina Is Nothing Then
						Using ocmd As New DataObjectCommand("Fill", gGUIDMacchina, "Macchina", "Statistiche") With {
							.KeyType = enKeyType.Item
						}
							ocmd.LoadParameters.ClearBeforeFill = False
							oDao.Fill(dsCEM, ocmd)
						End Using
						rowMacchina = dsCEM.Macchina.FindByGUID(gGUIDMacchina)
					End If
#End Region
					If Not rowMacchina Is Nothing Then
						Using ocmd As New DataObjectCommand("LoadTipoSchemaProcesso", gGUIDMacchina, "Macchina") With {
							.KeyType = enKeyType.Item,
							.ReturnValue = Nothing
						}
							oDao.Execute(dsCEM, ocmd)
							' As above, the TypeOf check also covers Nothing, so the TryCast that
							' follows cannot fail.
							If Not ocmd.ReturnValue Is Nothing AndAlso TypeOf ocmd.ReturnValue Is DataSet Then
								dsRes = TryCast(ocmd.ReturnValue, DataSet)
							End If
						End Using
					End If
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				dsRes = Nothing
			End Try
			Return dsRes
		End Function

		''' <summary>
		''' Macchina counterpart of SaveSchemaProcessoMarcatura. Success depends only on a
		''' non-Nothing ReturnValue, so passing Nothing has no special clear case here. Macchina is
		''' written back only when boAttach shows this method loaded it.
		''' </summary>
		Public Function SaveMacchinaProcessoMarcatura(ByVal dsCEM As cemfuDataSet, ByVal gGUIDMacchina As Guid, ByVal dsProcessoMarcatura As DataSet) As Boolean
			Dim boRes As Boolean = False
			Try
				Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("Macchina")
				If Not oDao Is Nothing Then
#Region " Fill VR if missing "
					Dim rowMacchina As cemfuDataSet.MacchinaRow = dsCEM.Macchina.FindByGUID(gGUIDMacchina)
					Dim boAttach As Boolean = False
					If rowMacchina Is Nothing Then
						Using ocmd As New DataObjectCommand("Fill", gGUIDMacchina, "Macchina", "Statistiche") With {
							.KeyType = enKeyType.Item
						}
							ocmd.LoadParameters.ClearBeforeFill = False
							oDao.Fill(dsCEM, ocmd)
						End Using
						rowMacchina = dsCEM.Macchina.FindByGUID(gGUIDMacchina)
						boAttach = True
					End If
#End Region
					If Not rowMacchina Is Nothing Then
						Using ocmd As New DataObjectCommand("SaveTipoSchemaProcesso", gGUIDMacchina, "Macchina") With {
							.KeyType = enKeyType.Item,
							.ReturnValue = dsProcessoMarcatura
						}
							oDao.Execute(dsCEM, ocmd)
							boRes = Not ocmd.ReturnValue Is Nothing
						End Using
						If boRes Then
							If boAttach Then
								Using ocmd As New DataObjectCommand("Update", gGUIDMacchina, "Macchina", "Statistiche") With {
									.KeyType = enKeyType.Item
								}
									oDao.Update(dsCEM, ocmd)
								End Using
								boRes = True
							End If
						End If
					End If
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				boRes = False
			End Try
			Return boRes
		End Function

#End Region

#Region " FT default "

		''' <summary>
		''' With no schema DataSet passed, the overload below loads one through
		''' SyncMacchinaProcessoMarcatura.
		''' </summary>
		Public Function GenerateDefaultFT(ByVal dsCEM As cemfuDataSet, ByVal gGUIDMacchina As Guid) As Boolean
			Return GenerateDefaultFT(dsCEM, gGUIDMacchina, Nothing)
		End Function

		''' <summary>
		''' Creates and saves a default fascicolo set for one Macchina in three steps, all keyed by
		''' the Macchina GUID with KeyType Parent. First a clearing Fill of the Macchina,
		''' FascicoloTecnico and docFT tables. Then CreateDefaultFT, which receives the schema
		''' DataSet through ReturnValue. Then an Update whose table list also includes the
		''' docFTVRScheda tables and norPericolo. The result is True once the Update returns.
		''' </summary>
		Public Function GenerateDefaultFT(ByVal dsCEM As cemfuDataSet, ByVal gGUIDMacchina As Guid, ByVal dsTipoSchemaProcesso As DataSet) As Boolean
			Dim boRes As Boolean = False
			Try
				If (dsTipoSchemaProcesso Is Nothing) Then
					dsTipoSchemaProcesso = SyncMacchinaProcessoMarcatura(dsCEM, gGUIDMacchina)
				End If
				' If no schema DataSet is available, for example because the Macchina row is not
				' found, nothing is filled or created and the result is False.
				If (Not dsTipoSchemaProcesso Is Nothing) Then
					Dim ftDao As IDataObject(Of DataSet) = DataObjectInstanceCache("FascicoloTecnico")
					If (Not ftDao Is Nothing) Then
						Using ocmdFill As New DataObjectCommand("Fill", gGUIDMacchina, "Macchina", "FascicoloTecnico", "Statistiche", "docFTAS", "docFTVR", "docFTDC", "docFTDF", "docFTMC", "docFTLM") With {
							.KeyType = enKeyType.Parent
						}
							' The Fill clears the listed tables, so whatever dsCEM held for them
							' is replaced before CreateDefaultFT runs.
							ocmdFill.LoadParameters.ClearBeforeFill = True
							ftDao.Fill(dsCEM, ocmdFill)
						End Using
						Using ocmdCreateFT As New DataObjectCommand("CreateDefaultFT", gGUIDMacchina, "FascicoloTecnico", "Statistiche", "docFTAS", "docFTVR", "docFTDC", "docFTDF", "docFTMC", "docFTLM") With {
							.KeyType = enKeyType.Parent
						}
							' The creation step must not clear, or it would discard the rows the
							' Fill just loaded.
							ocmdCreateFT.LoadParameters.ClearBeforeFill = False
							ocmdCreateFT.ReturnValue = dsTipoSchemaProcesso
							ftDao.Execute(dsCEM, ocmdCreateFT)
						End Using
						Using ocmdUpdate As New DataObjectCommand("Update", gGUIDMacchina, "FascicoloTecnico", "Statistiche", "docFTAS", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo", "docFTDC", "docFTDF", "docFTMC", "docFTLM", "norPericolo") With {
							.KeyType = enKeyType.Parent
						}
							ftDao.Update(dsCEM, ocmdUpdate)
						End Using
						boRes = True
					End If
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				boRes = False
			End Try
			Return boRes
		End Function

#End Region

#Region " FT Esterno "

		Public Function AttachExternalFileToFTDocument(ByVal gGUIDFT As Guid, ByVal sFullPathFileName As String, ByVal boSkipIfExisting As Boolean) As Guid
			Return AttachExternalFileToFTDocument(Nothing, gGUIDFT, sFullPathFileName, boSkipIfExisting, False)
		End Function

		Public Function AttachExternalFileToFTDocument(ByVal gGUIDFT As Guid, ByVal sFullPathFileName As String, ByVal boSkipIfExisting As Boolean, ByVal boThrow As Boolean) As Guid
			Return AttachExternalFileToFTDocument(Nothing, gGUIDFT, sFullPathFileName, boSkipIfExisting, boThrow)
		End Function

		Public Function AttachExternalFileToFTDocument(ByVal dsCEM As cemfuDataSet, ByVal gGUIDFT As Guid, ByVal sFullPathFileName As String, ByVal boSkipIfExisting As Boolean) As Guid
			Return AttachExternalFileToFTDocument(dsCEM, gGUIDFT, sFullPathFileName, boSkipIfExisting, False)
		End Function

		''' <summary>
		''' Stores a file as a fraBLOB row linked to the docFTEsterno row of a FascicoloTecnico, and
		''' returns that blob's GUID. With dsCEM Nothing it works on its own: it creates a dataset,
		''' loads the rows, and saves at the end. With a dataset supplied it only changes the
		''' caller's rows and saves nothing. On a logged failure it returns Guid.Empty. With boThrow
		''' True, exceptions reach the caller.
		''' </summary>
		Public Function AttachExternalFileToFTDocument(ByVal dsCEM As cemfuDataSet, ByVal gGUIDFT As Guid, ByVal sFullPathFileName As String, ByVal boSkipIfExisting As Boolean, ByVal boThrow As Boolean) As Guid
			Dim gGUIDBLOBRes As Guid = Guid.Empty
			Try
				Dim boUpdate As Boolean = (dsCEM Is Nothing)
				Dim ftDao As IDataObject(Of DataSet) = Nothing
				Dim rowFT As FascicoloTecnicoRow = Nothing
				Dim rowExternal As docFTEsternoRow = Nothing
				' Checked before any data access, so a missing file is never loaded or written.
				' The exception goes through the same boThrow filter as any other.
				If Not System.IO.File.Exists(sFullPathFileName) Then
					Throw New System.IO.FileNotFoundException(BaseApp.GetString("Non è stato possibile caricare il file."), sFullPathFileName)
				End If
				If boUpdate Then
					dsCEM = New cemfuDataSet
					ftDao = DataObjectInstanceCache("FascicoloTecnico")
					If Not ftDao Is Nothing Then
						Using ocmd As New DataObjectCommand("Fill", gGUIDFT, "FascicoloTecnico", "Statistiche", "docFTEsterno") With {
							.KeyType = enKeyType.Item
						}
							ocmd.LoadParameters.ClearBeforeFill = True
							ftDao.Fill(dsCEM, ocmd)
						End Using
					End If
					rowFT = dsCEM.FascicoloTecnico.FindByGUID(gGUIDFT)
					' docFTEsterno rows share the GUID of their FascicoloTecnico row, as the
					' creation further down also shows.
					rowExternal = dsCEM.docFTEsterno.FindByGUID(gGUIDFT)
					If (Not rowExternal Is Nothing) AndAlso (Not rowExternal.IsGUIDF_fraBLOBNull) Then
						gGUIDBLOBRes = rowExternal.GUIDF_fraBLOB
					End If
					' The existing blob is loaded (with Lite) only when it is about to be
					' overwritten. With boSkipIfExisting True it is not needed.
					If gGUIDBLOBRes <> Guid.Empty AndAlso Not boSkipIfExisting Then
						Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("fraBLOB")
						If Not oDao Is Nothing Then
							Using ocmd As New DataObjectCommand("Fill", gGUIDBLOBRes, "fraBLOB", "Statistiche") With {
								.KeyType = enKeyType.Item
							}
								ocmd.LoadParameters.ClearBeforeFill = True
								ocmd.LoadParameters.Configuration("Lite") = "LITE"
								oDao.Fill(dsCEM, ocmd)
							End Using
						End If
					End If
				Else
					rowFT = dsCEM.FascicoloTecnico.FindByGUID(gGUIDFT)
					rowExternal = dsCEM.docFTEsterno.FindByGUID(gGUIDFT)
					If Not rowExternal Is Nothing AndAlso Not rowExternal.IsGUIDF_fraBLOBNull Then
						gGUIDBLOBRes = rowExternal.GUIDF_fraBLOB
					End If
				End If
				' A FascicoloTecnico row is required in both modes. Without one the
				' ArgumentException is logged, or rethrown when boThrow is True.
				If (rowFT Is Nothing) Then
					Throw New ArgumentException
				End If
				' The file is written when there is no blob yet, or when existing blobs may be
				' overwritten. Example: an existing blob with boSkipIfExisting True takes the Else
				' branch, turns boUpdate off, and returns the existing blob GUID unchanged.
				If (gGUIDBLOBRes = Guid.Empty) OrElse Not boSkipIfExisting Then
					' An existing blob row is reused only if its related fraBLOB row is present in
					' dsCEM. Otherwise a new row with a new GUID is created below.
					Dim rowBLOB As fraBLOBRow = If(rowExternal Is Nothing, Nothing, rowExternal.fraBLOBRow)
					Dim oBLOBMan As New Framework.Core.clBLOBMan
					' The note is the text of the FileStats collection. The type code comes from
					' its DesignTypeCode entry, and "ZZZ" is the fallback when the stats cannot be
					' read or the entry is missing.
					Dim sFileNote As String = If(oBLOBMan.FileStats.SetFileInfo(sFullPathFileName), oBLOBMan.FileStats.WriteString, String.Empty)
					Dim rowStat As Framework.Core.clFileStats.StatsRow = If(String.IsNullOrEmpty(sFileNote), Nothing, oBLOBMan.FileStats.Stats.FindByID(Framework.Core.clFileInfo.enInfoType.DesignTypeCode.ToString))
					Dim sFileType As String = If(rowStat Is Nothing, "ZZZ", rowStat.PropertyValue)
					Dim oPreview As Image = Nothing
					If rowBLOB Is Nothing Then
						rowBLOB = dsCEM.fraBLOB.NewfraBLOBRow
						' Only a newly created blob row gets a fresh GUID, and that GUID becomes
						' the method's result.
						gGUIDBLOBRes = Guid.NewGuid
						rowBLOB.GUID = gGUIDBLOBRes
					End If
					rowBLOB.SYS = False
					rowBLOB.Tipo = sFileType
					rowBLOB.Note = sFileNote
					' The type code decides the storage layout. Binary content goes in Oggetto
					' with DS null, and text goes in DS with Oggetto null.
					Select Case sFileType
						Case "PIC", "CAR" ' = BitmapImage
							Using oImage As Image = Image.FromFile(sFullPathFileName)
							If Not oImage Is Nothing Then
								Try
									' The image is re-encoded as JPEG after its alpha channel is
									' replaced with a colour. If this fails, the catch below
									' stores the image in ConvertToByte's default form instead.
									Using oOpaqueImage As Image = oBLOBMan.ReplaceAlphaChannelWithColour(oImage)
										rowBLOB.Oggetto = oBLOBMan.ConvertToByte(oOpaqueImage, Imaging.ImageFormat.Jpeg)
									End Using
									' LastCRC32 is read after ConvertToByte, so it reflects the
									' bytes just converted.
									rowBLOB.CI = oBLOBMan.LastCRC32
									rowBLOB.SetDSNull()
									oPreview = oBLOBMan.GetObjectPreview(sFullPathFileName)
								Catch ex As Exception
									rowBLOB.Oggetto = oBLOBMan.ConvertToByte(oImage)
									rowBLOB.CI = oBLOBMan.LastCRC32
									rowBLOB.SetDSNull()
									' The preview is computed again only if the first attempt
									' never produced one.
									If (oPreview Is Nothing) Then
										oPreview = oBLOBMan.GetObjectPreview(sFullPathFileName)
									End If
								End Try
							End If
							End Using
						Case "RTF", "TXT" ' = TXT file
							' The text is read with encoding detection enabled, so a byte-order
							' mark selects the encoding. The checksum is the file's CRC32 in
							' uppercase hex. This branch sets no preview, so Anteprima ends up
							' null.
							Using oStreader As New System.IO.StreamReader(sFullPathFileName, True)
								rowBLOB.DS = oStreader.ReadToEnd
								rowBLOB.CI = oBLOBMan.CRC32.GetCRC32(sFullPathFileName, False).ToString("X")
							End Using
							rowBLOB.SetOggettoNull()
						' Any other type is stored as raw file bytes, with a preview image when
						' one can be made.
						Case Else
							rowBLOB.Oggetto = oBLOBMan.ConvertToByte(sFullPathFileName, False)
							rowBLOB.CI = oBLOBMan.LastCRC32
							rowBLOB.SetDSNull()
							oPreview = oBLOBMan.GetObjectPreview(sFullPathFileName)
					End Select
					If oPreview Is Nothing Then
						rowBLOB.SetAnteprimaNull()
					Else
						rowBLOB.Anteprima = oBLOBMan.ConvertToByte(oPreview, Imaging.ImageFormat.Jpeg)
					End If
					' Only a newly created row is still Detached and needs adding. A reused row is
					' already in the table.
					If rowBLOB.RowState = DataRowState.Detached Then
						dsCEM.fraBLOB.AddfraBLOBRow(rowBLOB)
					End If
					If rowExternal Is Nothing Then
						rowExternal = dsCEM.docFTEsterno.NewdocFTEsternoRow
						rowExternal.GUID = rowFT.GUID
					End If
					' Each attach resets the document fields: the date becomes the current local
					' time, dtFine, Firma and Mansione are cleared, and all four flags are set to
					' False.
					rowExternal.dtDoc = Now
					rowExternal.SetdtFineNull()
					rowExternal.SetFirmaNull()
					rowExternal.flCifrato = False
					rowExternal.flCompresso = False
					rowExternal.flPwdLettura = False
					rowExternal.flPwdScrittura = False
					rowExternal.SetMansioneNull()
					' The link to the blob and the source path are rewritten every time, including
					' when an existing blob row is reused.
					rowExternal.GUIDF_fraBLOB = rowBLOB.GUID
					rowExternal.PercorsoRisorsa = sFullPathFileName
					If rowExternal.RowState = DataRowState.Detached Then
						dsCEM.docFTEsterno.AdddocFTEsternoRow(rowExternal)
					End If
				Else
					' Nothing was changed, so there is nothing to save.
					boUpdate = False
				End If
				If boUpdate Then
					' The save runs only in the self-contained mode, and only when the data object
					' was found and a blob GUID exists.
					If (Not ftDao Is Nothing AndAlso gGUIDBLOBRes <> Guid.Empty) Then
						Using ocmd As New DataObjectCommand("Update", gGUIDFT, "FascicoloTecnico", "docFTEsterno", "fraBLOB", "Statistiche") With {
							.KeyType = enKeyType.Item
						}
							ftDao.Update(dsCEM, ocmd)
						End Using
					End If
				End If
			Catch ex As Exception When Not boThrow
				' Reached only when boThrow is False, because the When filter lets the exception
				' pass unlogged otherwise.
				gGUIDBLOBRes = Guid.Empty
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return gGUIDBLOBRes
		End Function

#End Region

#Region " CR2 / VR2 "

		''' <summary>
		''' Runs a parameterized scalar query directly on the connection, bypassing the data
		''' objects, and returns the GUID of a docFTVR row whose GUID_SchemaVR equals gGUID.
		''' ExecuteScalar reads the first column of the first row. No rows gives Nothing, and a null
		''' column gives DBNull; both fail the Guid test and yield Guid.Empty, as does any logged
		''' exception.
		''' </summary>
		Public Function GetCR2FromVR2(ByVal gGUID As Guid) As Guid
			Dim gGUIDRes As Guid = Guid.Empty
			Try
				' The connection is requested under a name that identifies this method to the
				' connection manager.
				Dim sConnectionString As String = BaseApp.Current.ConnectionMan.MyConnection("DataObjectFactoryAssistant.GetCR2FromVR2").ConnectionString
				' DataToolsFactory creates the provider-specific connection, command and parameter
				' objects for the configured database type.
				Dim dataTools As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
				Dim sSQLSelect As String = " SELECT GUID FROM docFTVR WHERE GUID_SchemaVR = @GuidVR2 "
				' Create/Open the Connection
				Using oDBConnection As DbConnection = dataTools.Activate(Of DbConnection)(sConnectionString)
					oDBConnection.Open()
					Using oCMD As DbCommand = dataTools.Activate(Of DbCommand)(sSQLSelect, oDBConnection)
						' Setting Parameters 
						Dim oParamGUID As DbParameter = dataTools.Activate(Of DbParameter)("@GuidVR2", gGUID)
						oCMD.Parameters.Add(oParamGUID)
						Dim oRes As Object = oCMD.ExecuteScalar
						' A value that the provider returns as something other than Guid is not
						' converted and gives Guid.Empty.
						If Not oRes Is Nothing AndAlso TypeOf oRes Is Guid Then
							gGUIDRes = CType(oRes, Guid)
						End If
					End Using
					oDBConnection.Close()
				End Using
			Catch ex As Exception
				gGUIDRes = Guid.Empty
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return gGUIDRes
		End Function

		''' <summary>
		''' Inverse lookup: returns GUID_SchemaVR of the docFTVR row whose GUID is gGUID. Guid.Empty
		''' covers the same no-row, null, wrong-type and error cases.
		''' </summary>
		Public Function GetVR2FromCR2(ByVal gGUID As Guid) As Guid
			Dim gGUIDRes As Guid = Guid.Empty
			Try
				Dim sConnectionString As String = BaseApp.Current.ConnectionMan.MyConnection("DataObjectFactoryAssistant.GetVR2FromCR2").ConnectionString
				Dim dataTools As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
				Dim sSQLSelect As String = " SELECT GUID_SchemaVR FROM docFTVR WHERE GUID = @GuidCR2 "
				' Create/Open the Connection
				Using oDBConnection As DbConnection = dataTools.Activate(Of DbConnection)(sConnectionString)
					oDBConnection.Open()
					Using oCMD As DbCommand = dataTools.Activate(Of DbCommand)(sSQLSelect, oDBConnection)
						' Setting Parameters 
						Dim oParamGUID As DbParameter = dataTools.Activate(Of DbParameter)("@GuidCR2", gGUID)
						oCMD.Parameters.Add(oParamGUID)
						Dim oRes As Object = oCMD.ExecuteScalar
						If Not oRes Is Nothing AndAlso TypeOf oRes Is Guid Then
							gGUIDRes = CType(oRes, Guid)
						End If
					End Using
					oDBConnection.Close()
				End Using
			Catch ex As Exception
				gGUIDRes = Guid.Empty
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return gGUIDRes
		End Function

#End Region

#Region " Report "

		''' <summary>
		''' Only FascicoloTecnico rows with Tipo "DC3" do any work. Every other row, including one
		''' with a null Tipo, returns True untouched. For "DC3" it passes the ReportDC3Properties
		''' table from the application's report data source to the ToView command, and returns the
		''' command's Boolean result.
		''' </summary>
		Public Function ToView(ByVal ds As DataSet, ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As Boolean
			Dim boRes As Boolean = False
			Try
				If (Not rowFT.IsTipoNull AndAlso (rowFT.Tipo = "DC3")) Then
					Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTDCDato")
					If (Not oDao Is Nothing) AndAlso (Not rowFT Is Nothing) Then
						' BaseApp.Current must be a CEMApp, because a failed cast throws
						' InvalidCastException, which is logged and gives False.
						Dim oReportDC3Properties As DataTable = CType(BaseApp.Current, CEMApp).LocalReportDataSource.Tables("ReportDC3Properties")
						Using ocmd As New DataObjectCommand("ToView", rowFT.GUID, "docFTDCDato")
							ocmd.LoadParameters.Configuration("ReportDC3Properties") = oReportDC3Properties
							oDao.Execute(ds, ocmd)
							' CType of a Nothing ReturnValue to Boolean yields False.
							boRes = CType(ocmd.ReturnValue, Boolean)
						End Using
					End If
				Else
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

		''' <summary>
		''' Reverse of ToView for "DC3" rows, without the properties table. Other types again return
		''' True without running anything.
		''' </summary>
		Public Function FromView(ByVal ds As DataSet, ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As Boolean
			Dim boRes As Boolean = False
			Try
				If (Not rowFT.IsTipoNull AndAlso (rowFT.Tipo = "DC3")) Then
					Dim oDao As IDataObject(Of DataSet) = DataObjectInstanceCache("docFTDCDato")
					If (Not oDao Is Nothing) AndAlso (Not rowFT Is Nothing) Then
						Using ocmd As New DataObjectCommand("FromView", rowFT.GUID, "docFTDCDato")
							oDao.Execute(ds, ocmd)
							boRes = CType(ocmd.ReturnValue, Boolean)
						End Using
					End If
				Else
					boRes = True
				End If
			Catch ex As Exception
				boRes = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boRes
		End Function

#End Region

#Region " constructor / initialize "

		''' <summary>
		''' Builds a new DataObjectFactory from the configuration name and the application's
		''' directory path.
		''' </summary>
		Public Sub New(ByVal sConfigurationNew As String)
			Me.New(New DataObjectFactory(sConfigurationNew, My.Application.Info.DirectoryPath))
		End Sub

		''' <summary>
		''' The factory is stored as is. Table data objects are created from it only on their first
		''' lookup.
		''' </summary>
		Public Sub New(ByVal cFactoryNew As DataObjectFactory)
			Me.cFactory = cFactoryNew
		End Sub

#End Region
	End Class
End Namespace
