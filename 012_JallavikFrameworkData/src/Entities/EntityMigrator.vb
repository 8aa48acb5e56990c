Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Reflection
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities.Events

Namespace Entities

    Public Class EntityMigrator

#Region " Constant "

        'Nomi dei datatable
        Public Const MIGRATOR_DATASET_NAME As String = "Migrator"
        Public Const MIGRATOR_DATATABLE_RESULTS As String = "Results"
        Public Const MIGRATOR_DATATABLE_SELECTION As String = "Selection"
        Public Const MIGRATOR_DATATABLE_REFERENCES As String = "References"
        Public Const MIGRATOR_DATATABLE_TRANSLATION As String = "Translator"

#End Region

#Region " Enum "

        Public Enum enMigrationType
            Export = 2600
            Import = 2700
            Transfer = 2800
        End Enum

#End Region

#Region " Members "

        'Stringhe
        Private sStringTransferProgress As String = BaseApp.GetString("Trasferimento elementi di tipo '{0}' in corso...")
        Private sStringSavePartial As String = BaseApp.GetString("Salvataggio parziale elementi di tipo '{0}'")
        Private sStringSaveFinal As String = BaseApp.GetString("Salvataggio finale elementi di tipo '{0}'")
        Private sStringSaveCache As String = BaseApp.GetString("Elementi in cache in attesa di salvataggio")
        Private sStringCopyProgress As String = BaseApp.GetString("Copia elementi di tipo '{0}' in corso...")
        Private sStringDeferenceProgress As String = BaseApp.GetString("Dereferenziazione degli elementi selezionati in corso...")
        Private sStringGetMethods As String = BaseApp.GetString("Recupero metodi per il tipo '{0}'")
        Private sStringDeferenceFinal As String = BaseApp.GetString("Dereferenziazione degli elementi selezionati terminata")
        Private sStringDeferenceType As String = BaseApp.GetString("Dereferenziazione delle proprietà per il tipo '{0}'")
        Private sStringDeferenceTypeProperty As String = BaseApp.GetString("Dereferenziazione della proprietà '{0}' per il tipo '{1}'")

        Private cEvents As ComponentModel.EventHandlerList = Nothing 'the base list of events
        Private lisEntityTypes As List(Of Type)
        Private iSaveItemLapse As Integer

        ''' <summary>
        ''' Checked after each item and after each type.
        ''' </summary>
        Private boNeedCancel As Boolean = False
        Private boOverwriteExistingDestinationFile As Boolean = True
        ''' <summary>
        ''' When False, MigrateAll and MigrateSelection leave rows that already exist in the
        ''' destination unchanged.
        ''' </summary>
        Private boOverwriteExistingDestinationEntities As Boolean = True

#End Region

#Region " Shared "

        ''' <summary>
        ''' This compares connection manager instances, not connection strings, so only the exact
        ''' object the application uses counts. If both sides are that object, Export wins.
        ''' </summary>
        Public Shared Function GetMigrationType(ByRef cnnSourceConnection As Sql.clConnectionManager, ByRef cnnDestinationConnection As Sql.clConnectionManager) As enMigrationType
            GetMigrationType = enMigrationType.Transfer

            Dim cnnAppConnection As Sql.clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)

            If cnnSourceConnection Is cnnAppConnection Then
                'if the connection manager for the source connection is equal to the default connection
                'then we are exporting the database
                GetMigrationType = enMigrationType.Export
            ElseIf cnnDestinationConnection Is cnnAppConnection Then
                'if the connection manager for the destination connection is equal to the default connection
                'then we are importing to the database

                GetMigrationType = enMigrationType.Import
            Else
                'This is the most complex transfer
                'we are transfering from a file to another file
                'AND this transfer ISN'T the most simple transfer (which is db to db marked)
                GetMigrationType = enMigrationType.Transfer
            End If
        End Function

        Public Shared Function GetMigrationFileName(ByRef cnnSourceConnection As Sql.clConnectionManager, ByRef cnnDestinationConnection As Sql.clConnectionManager) As String
            GetMigrationFileName = String.Empty

            Try
                ' The destination file takes precedence over the source file. Any failure, such as
                ' a missing Data Source entry, returns an empty string instead of throwing.
                If cnnDestinationConnection.DatabaseType = enDBMSTypes.MDF Then
                    GetMigrationFileName = CStr(cnnDestinationConnection.MyConnection.Item("Data Source"))
                ElseIf cnnSourceConnection.DatabaseType = enDBMSTypes.MDF Then
                    GetMigrationFileName = CStr(cnnSourceConnection.MyConnection.Item("Data Source"))
                End If
            Catch ex As Exception
                GetMigrationFileName = String.Empty
            End Try
        End Function

#End Region

#Region " Events "

        Protected ReadOnly Property Events() As ComponentModel.EventHandlerList
            Get
                If cEvents Is Nothing Then
                    cEvents = New ComponentModel.EventHandlerList
                End If
                Return cEvents
            End Get
        End Property

        Protected Function OnBeforeDeReferencingSelection(ByRef dsResults As DataSet) As Boolean
            OnBeforeDeReferencingSelection = True
            ' Checking cEvents first avoids creating the list through Events when no handler was
            ' ever added. With no handler, the result stays True.
            If Not cEvents Is Nothing AndAlso Not Events.Item("BeforeDeReferencingSelection") Is Nothing Then
                Dim e As New Jallavik.Framework.CancelEventArgs(Of DataSet)(dsResults)
                RaiseEvent BeforeDeReferencingSelection(Me, e)
                ' All handlers share one arguments object, so Cancel as left by the last handler
                ' decides.
                OnBeforeDeReferencingSelection = Not e.Cancel
            End If
        End Function

        ''' <summary>
        ''' Handlers are stored in the lazily created EventHandlerList under a single string key.
        ''' </summary>
        Public Custom Event BeforeDeReferencingSelection As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet))
            AddHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                Dim hndExisting As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)) = CType(Events.Item("BeforeDeReferencingSelection"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                If hndExisting Is Nothing Then
                    Events.AddHandler("BeforeDeReferencingSelection", value)
                Else
                    Events.Item("BeforeDeReferencingSelection") = CType([Delegate].Combine(hndExisting, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                Dim hndExisting As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)) = CType(Events.Item("BeforeDeReferencingSelection"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                If hndExisting Is Nothing Then
                    Events.RemoveHandler("BeforeDeReferencingSelection", value)
                Else
                    Events.Item("BeforeDeReferencingSelection") = CType([Delegate].Remove(hndExisting, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of DataSet))
                Dim hndExisting As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)) = CType(Events.Item("BeforeDeReferencingSelection"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of DataSet)))
                If Not hndExisting Is Nothing Then
                    hndExisting.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Properties "

        Public Overridable Property EntityTypes As List(Of Type)
            Get
                EntityTypes = lisEntityTypes
            End Get
            Protected Set(value As List(Of Type))
                lisEntityTypes = value
            End Set
        End Property

        Public Overridable Property SaveItemLapse As Integer
            Get
                SaveItemLapse = iSaveItemLapse
            End Get
            Set(value As Integer)
                iSaveItemLapse = value
            End Set
        End Property

        Public Overridable Property NeedCancel As Boolean
            Get
                NeedCancel = boNeedCancel
            End Get
            Set(value As Boolean)
                boNeedCancel = value
            End Set
        End Property

        Public Overridable Property OverwriteExistingDestinationFile As Boolean
            Get
                OverwriteExistingDestinationFile = boOverwriteExistingDestinationFile
            End Get
            Set(value As Boolean)
                boOverwriteExistingDestinationFile = value
            End Set
        End Property

        Public Overridable Property OverwriteExistingDestinationEntities As Boolean
            Get
                OverwriteExistingDestinationEntities = boOverwriteExistingDestinationEntities
            End Get
            Set(value As Boolean)
                boOverwriteExistingDestinationEntities = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Copies every row of each type in EntityTypes from source to destination. Missing keys
        ''' are added, and existing rows are overwritten only when
        ''' OverwriteExistingDestinationEntities is set. Types are handled in list order, and each
        ''' type is saved before the next is read. The method returns a new dataset with the counts
        ''' in Results, or rethrows after rolling back.
        ''' </summary>
        Public Overridable Function MigrateAll(ByRef cSourceContext As Entity.DbContext, _
                                               ByRef cDestinationContext As Entity.DbContext) As DataSet
            Dim dsResults As DataSet = GetMigrationDataset()

            'Db destinazione
            Using tnsDestinationTransaction As Entity.DbContextTransaction = cDestinationContext.Database.BeginTransaction

                Try
                    For Each tpTypeToSave As Type In EntityTypes
                        Dim sTypeName As String = tpTypeToSave.Name
                        Dim iCachedToSaveCount As Integer = 0

                        'DbSet per questa migrazione
                        Dim setSrc As Entity.DbSet = cSourceContext.Set(tpTypeToSave)
                        Dim setDst As Entity.DbSet = cDestinationContext.Set(tpTypeToSave)

                        '1° logger
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringTransferProgress, sTypeName), 0)
                        '2° logger
                        Dim gudDestinationProgressBarID As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)

                        'creo i datarow di esito
                        If Not setSrc Is Nothing AndAlso Not setDst Is Nothing Then 'questo IF puo' essere usato per skippare un certo tipo

                            'Get tutti i parametri key in ordine alfabetico
                            Dim astrPrimaryKeyPropertyNames() As String = GetKeyNames(cDestinationContext, tpTypeToSave) 'dettagli su http://stackoverflow.com/questions/6145170/get-primary-key-values-from-a-dbset-in-ef/6145390#6145390

                            'datarow esito importazione per il tpTypeToSave corrente
                            Dim drResults As DataRow = dsResults.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow
                            drResults.Item("TableName") = sTypeName
                            drResults.Item("Added") = 0
                            drResults.Item("Edited") = 0
                            drResults.Item("Saved") = 0

                            ' AsNoTracking keeps the source entities untracked by cSourceContext.
                            ' An entity object can be tracked by only one context, and a new one
                            ' is handed straight to setDst.Add below.
                            For Each objSourceEntity In setSrc.AsNoTracking

                                'retrieve the existing entity using the DbSet
                                'we MUST use the core entity to be sure that it exist and not the proxy of another one of same type (used for lazy loading)
                                'derived connection entities are stored into the same table as the standard contact entity
                                'pro:limits the number of the generated tables
                                'con:a contact of type customer can be retrieved by a contact (or supplier) set...so we could have problems with checks
                                'but they fail due to the database constraint
                                'wf. http://www.codeproject.com/Tips/716506/Use-Find-method-of-entity-framework-versions-lower
                                Dim atrKeyValues(astrPrimaryKeyPropertyNames.Length - 1) As Object
                                For intPropertyPosition = 0 To (astrPrimaryKeyPropertyNames.Length - 1)
                                    atrKeyValues(intPropertyPosition) = tpTypeToSave.GetProperty(astrPrimaryKeyPropertyNames(intPropertyPosition)).GetValue(objSourceEntity, Nothing)
                                Next
                                ' Find first checks the entities this context already tracks,
                                ' including those added but not yet saved, and only then queries
                                ' the database. It needs the key values in the model's key order,
                                ' so the array follows the order GetKeyNames returns. Each key
                                ' must be a public property of the source object.
                                Dim objDestinationEntity = setDst.Find(atrKeyValues)

                                'check if the entity exists else create a new one
                                If objDestinationEntity Is Nothing Then
                                    'no entity exists then we add
                                    setDst.Add(objSourceEntity)
                                    ' An existing row that is not overwritten counts as neither
                                    ' Added nor Edited, but it still counts toward the batch and
                                    ' the progress bar.
                                    drResults.Item("Added") += 1
                                ElseIf OverwriteExistingDestinationEntities Then
                                    'DbContext.Entry si intende il trackers delle proprietà che fanno parte del DbSet
                                    'DbContext.Entry(Of objEntity).CurrentValues ritorna un dizionario di tutte le proprietà
                                    cDestinationContext.Entry(objDestinationEntity).CurrentValues.SetValues(objSourceEntity)
                                    drResults.Item("Edited") += 1
                                End If

                                iCachedToSaveCount += 1 'incremnto per il salvataggio parziale

                                '1° logger
                                BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, sStringSaveCache, 1)

                                ' With the default SaveItemLapse of 100, this saves after every
                                ' 100th cached item. Zero or a negative value saves after every
                                ' item. Once NeedCancel is set, no further batch is saved.
                                If iCachedToSaveCount >= SaveItemLapse AndAlso Not NeedCancel Then
                                    '1° logger
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSavePartial, sTypeName))
                                    ' SaveChanges returns the number of state entries written.
                                    ' Related rows can add to that number, so Saved need not equal
                                    ' Added plus Edited.
                                    drResults.Item("Saved") += cDestinationContext.SaveChanges
                                    ' The inner progress bar is popped and pushed again so that it
                                    ' counts only the current batch, up to SaveItemLapse items.
                                    iCachedToSaveCount = 0
                                    '2° logger dentro il loop
                                    BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)
                                    'altra progress bar per il loop in cui sono dentro
                                    gudDestinationProgressBarID = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)
                                End If

                                'Check if need Cancel
                                If NeedCancel Then Exit For
                            Next

                            'Se ce ne fossero alcuni da salvare
                            If iCachedToSaveCount > 0 AndAlso Not NeedCancel Then
                                '1° logger
                                BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSaveFinal, sTypeName))
                                drResults.Item("Saved") += cDestinationContext.SaveChanges
                            End If
                            'add to result
                            If Not NeedCancel Then dsResults.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drResults)

                        End If

                        '2° logger
                        BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)

                        'chiudo la progress bar con 1° logger
                        'Check if need Cancel
                        If NeedCancel Then Exit For
                        ' After a cancel, the outer progress step for this type is never closed.
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringTransferProgress, sTypeName), 1)

                    Next

                Catch ex As Exception
                    ' Every partial save ran inside this transaction, so rolling back discards the
                    ' batches already saved for every type, not only the current one. Clearing
                    ' dsResults stops the Finally block from committing or logging the results,
                    ' and Throw rethrows with the original stack trace.
                    tnsDestinationTransaction.Rollback()
                    BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)
                    dsResults = Nothing
                    Throw 're-throw the exception after the log
                Finally
                    ' Commit runs only when the run was neither cancelled nor failed. After a
                    ' cancel the transaction stays uncommitted and the Using block disposes it, so
                    ' batches saved before the cancel are not kept either.
                    If Not NeedCancel AndAlso Not dsResults Is Nothing Then
                        tnsDestinationTransaction.Commit()
                    End If
                    If Not dsResults Is Nothing Then
                        BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsResults.Tables(MIGRATOR_DATATABLE_RESULTS))
                    End If
                End Try

            End Using


            Return dsResults
        End Function

        ''' <summary>
        ''' Trasferisce gli elementi dal db/file sorgente verso la destinazione
        ''' </summary>
        ''' <param name="dsSourceSelection">Dataset che contiente gli elementi da importare: riempito durante la migrazione,quindi obbligatorio</param>
        ''' <param name="cSourceContext">Contesto verso il db sorgente di importazione/trasferimento</param>
        ''' <param name="cDestinationContext">Contesto verso il db destinazione di importazione/trasferimento e di origine per l'esportazione</param>
        Public Overridable Function MigrateSelection(ByRef cSourceContext As Entity.DbContext, ByRef dsSourceSelection As DataSet,
                                                  ByRef cDestinationContext As Entity.DbContext) As DataSet

            Dim dsResults As DataSet = Nothing

            'Db destinazione
            Using tnsDestinationTransaction As Entity.DbContextTransaction = cDestinationContext.Database.BeginTransaction

                Try
                    ' dsSourceSelection must already hold the Selection and Results tables built
                    ' by GetMigrationDataset. Rows are matched by the TypeName column, which has
                    ' to equal Type.Name exactly.
                    Dim dtSourceSelection As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_SELECTION)
                    For Each tpTypeToSave As Type In EntityTypes
                        Dim sTypeName As String = tpTypeToSave.Name
                        Dim iCachedToSaveCount As Integer = 0

                        'DbSet per questa migrazione
                        Dim setDst As Entity.DbSet = cDestinationContext.Set(tpTypeToSave)

                        '1° logger
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringTransferProgress, sTypeName), 0)
                        '2° logger
                        Dim gudDestinationProgressBarID As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)

                        'creo i datarow di esito
                        If Not setDst Is Nothing Then 'questo IF puo' essere usato per skippare un certo tipo

                            'Get tutti gli elementi selected del tipo 'sTypeName'
                            Dim adrSourceEntities As DataRow() = dtSourceSelection.Select(String.Format(" TypeName = '{0}' ", sTypeName))
                            ' A type with no selected rows gets no Results row and no save.
                            If Not adrSourceEntities Is Nothing AndAlso adrSourceEntities.Length > 0 Then

                                'Get tutti i parametri key in ordine alfabetico
                                Dim astrPrimaryKeyPropertyNames() As String = GetKeyNames(cDestinationContext, tpTypeToSave) 'dettagli su http://stackoverflow.com/questions/6145170/get-primary-key-values-from-a-dbset-in-ef/6145390#6145390

                                'datarow esito importazione per il tpTypeToSave corrente
                                Dim drResults As DataRow = dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow
                                drResults.Item("TableName") = sTypeName
                                drResults.Item("Added") = 0
                                drResults.Item("Edited") = 0
                                drResults.Item("Saved") = 0

                                For Each drSourceEntity In adrSourceEntities
                                    ' The Entity column holds the object gathered from the source
                                    ' context by DeReferenceSelection.
                                    Dim objSourceEntity = drSourceEntity.Item("Entity")
                                    'retrieve the existing entity using the DbSet
                                    'we MUST use the core entity to be sure that it exist and not the proxy of another one of same type (used for lazy loading)
                                    'derived connection entities are stored into the same table as the standard contact entity
                                    'pro:limits the number of the generated tables
                                    'con:a contact of type customer can be retrieved by a contact (or supplier) set...so we could have problems with checks
                                    'but they fail due to the database constraint
                                    'wf. http://www.codeproject.com/Tips/716506/Use-Find-method-of-entity-framework-versions-lower
                                    Dim atrKeyValues(astrPrimaryKeyPropertyNames.Length - 1) As Object
                                    For intPropertyPosition = 0 To (astrPrimaryKeyPropertyNames.Length - 1)
                                        atrKeyValues(intPropertyPosition) = tpTypeToSave.GetProperty(astrPrimaryKeyPropertyNames(intPropertyPosition)).GetValue(objSourceEntity, Nothing)
                                    Next
                                    ' If no row has this key, a fresh instance receives the
                                    ' source's values and is added. The selected object, which
                                    ' belongs to the source context, is never attached to the
                                    ' destination. SetValues copies property values only, so the
                                    ' new row's navigation properties start empty.
                                    Dim objDestinationEntity = setDst.Find(atrKeyValues)

                                    'check if the entity exists else create a new one
                                    If objDestinationEntity Is Nothing Then
                                        'create a brand new instance
                                        objDestinationEntity = Activator.CreateInstance(tpTypeToSave)
                                        'add entity to the context
                                        setDst.Add(objDestinationEntity)
                                        'DbContext.Entry si intende il trackers delle proprietà che fanno parte del DbSet
                                        'DbContext.Entry(Of objEntity).CurrentValues ritorna un dizionario di tutte le proprietà
                                        cDestinationContext.Entry(objDestinationEntity).CurrentValues.SetValues(objSourceEntity)
                                        drResults.Item("Added") += 1
                                    ElseIf OverwriteExistingDestinationEntities Then
                                        'DbContext.Entry si intende il trackers delle proprietà che fanno parte del DbSet
                                        'DbContext.Entry(Of objEntity).CurrentValues ritorna un dizionario di tutte le proprietà
                                        cDestinationContext.Entry(objDestinationEntity).CurrentValues.SetValues(objSourceEntity)
                                        drResults.Item("Edited") += 1
                                    End If

                                    iCachedToSaveCount += 1 'incremnto per il salvataggio parziale

                                    '1° logger
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, sStringSaveCache, 1)

                                    ' Here a batch is saved only once the count exceeds
                                    ' SaveItemLapse, so with the default of 100 the save happens
                                    ' after every 101st cached item.
                                    If iCachedToSaveCount > SaveItemLapse AndAlso Not NeedCancel Then
                                        '1° logger
                                        BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSavePartial, sTypeName))
                                        drResults.Item("Saved") += cDestinationContext.SaveChanges
                                        iCachedToSaveCount = 0
                                        '2° logger dentro il loop
                                        BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)
                                        'altra progress bar per il loop in cui sono dentro
                                        gudDestinationProgressBarID = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)
                                    End If

                                    'Check if need Cancel
                                    If NeedCancel Then Exit For
                                Next

                                'Se ce ne fossero alcuni da salvare
                                If iCachedToSaveCount > 0 AndAlso Not NeedCancel Then
                                    '1° logger
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSaveFinal, sTypeName))
                                    drResults.Item("Saved") += cDestinationContext.SaveChanges
                                End If
                                'add to result
                                If Not NeedCancel Then dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drResults)

                            End If

                        End If

                        '2° logger
                        BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)

                        'chiudo la progress bar con 1° logger
                        'Check if need Cancel
                        If NeedCancel Then Exit For
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringTransferProgress, sTypeName), 1)

                    Next

                    ' The caller's own dataset is returned, not a copy, so its Results table now
                    ' holds the counts.
                    dsResults = dsSourceSelection

                Catch ex As Exception
                    ' As in MigrateAll, rolling back also discards the batches already saved. The
                    ' cleared result stops the commit in Finally.
                    tnsDestinationTransaction.Rollback()
                    BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)
                    dsResults = Nothing
                    Throw 're-throw the exception after the log
                Finally
                    ' A cancelled run is never committed, so its saved batches are not kept.
                    If Not NeedCancel AndAlso Not dsResults Is Nothing Then
                        tnsDestinationTransaction.Commit()
                    End If
                    If Not dsResults Is Nothing Then
                        BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsResults.Tables(MIGRATOR_DATATABLE_RESULTS))
                    End If
                End Try

            End Using


            Return dsResults
        End Function


        ''' <summary>
        ''' Copia gli elementi inclusi nella selezione senza crearne di nuovi
        ''' </summary>
        ''' <param name="dsSourceSelection">Dataset che contiene gli elementi da copiare: riempito durante la copia,quindi obbligatorio</param>
        ''' <param name="cSourceContext">Contesto verso il db sorgente di importazione/trasferimento</param>
        ''' <param name="cDestinationContext">Contesto verso il db destinazione di importazione/trasferimento e di origine per l'esportazione</param>
        Public Overridable Function CopySelection(ByRef cSourceContext As Entity.DbContext, ByRef dsSourceSelection As DataSet,
                                               ByRef cDestinationContext As Entity.DbContext, cNewParent As Object) As DataSet
            Dim dsResults As DataSet = Nothing

            'Db destinazione
            Using tnsDestinationTransaction As Entity.DbContextTransaction = cDestinationContext.Database.BeginTransaction
                Try
                    Dim dtSourceTable As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_SELECTION)
                    ' The Translator rows come from DeReferenceSelection; without them every Guid
                    ' keeps its original value.
                    Dim dtTranslationTable As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_TRANSLATION)

                    For Each tpTypeToSave As Type In EntityTypes
                        Dim sTypeName As String = tpTypeToSave.Name
                        Dim iCachedToSaveCount As Integer = 0

                        'DbSet per questa migrazione
                        Dim setDst As Entity.DbSet = cDestinationContext.Set(tpTypeToSave)

                        '1° logger
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringCopyProgress, sTypeName), 0)
                        '2° logger
                        Dim gudDestinationProgressBarID As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)

                        'creo i datarow di esito
                        If Not setDst Is Nothing Then 'questo IF puo' essere usato per skippare un certo tipo

                            'Get tutti gli elementi selected del tipo 'sTypeName'
                            Dim adrSourceEntities As DataRow() = dtSourceTable.Select(String.Format(" TypeName = '{0}' ", sTypeName))
                            If Not adrSourceEntities Is Nothing AndAlso adrSourceEntities.Length > 0 Then

                                'Get tutti i parametri key in ordine alfabetico
                                Dim astrPrimaryKeyPropertyNames() As String = GetKeyNames(cDestinationContext, tpTypeToSave) 'dettagli su http://stackoverflow.com/questions/6145170/get-primary-key-values-from-a-dbset-in-ef/6145390#6145390

                                'datarow esito importazione per il tpTypeToSave corrente
                                Dim drResults As DataRow = dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow
                                drResults.Item("TableName") = sTypeName
                                drResults.Item("Added") = 0
                                drResults.Item("Edited") = 0
                                drResults.Item("Saved") = 0

                                For Each drSourceEntity In adrSourceEntities
                                    Dim objSourceEntity = drSourceEntity.Item("Entity")

                                    'recupero l'elemento date le chiavi
                                    Dim atrKeyValues(astrPrimaryKeyPropertyNames.Length - 1) As Object
                                    For intPropertyPosition = 0 To (astrPrimaryKeyPropertyNames.Length - 1)
                                        atrKeyValues(intPropertyPosition) = tpTypeToSave.GetProperty(astrPrimaryKeyPropertyNames(intPropertyPosition)).GetValue(objSourceEntity, Nothing)
                                    Next
                                    Dim objDestinationEntity = setDst.Find(atrKeyValues)

                                    ' Only selected entities that already exist in the destination
                                    ' are copied. An entity whose key is not found there is
                                    ' skipped, with no count and no progress step. The copy is
                                    ' built from the destination row's current values, not from
                                    ' the selection object.
                                    If Not objDestinationEntity Is Nothing Then
                                        Dim dpvDestinationEntity As DbPropertyValues = cDestinationContext.Entry(objDestinationEntity).CurrentValues
                                        Dim objNewDestinationEntity As Object = Activator.CreateInstance(tpTypeToSave)

                                        'In caso i versione dei casi in cui ci sia gia' stato caricamento di altre proprieta',
                                        'allora va bene cosi'altrimenti se ci fossero stati modifiche di altri proprieta' avremmo
                                        'dovuto cercarle e copiarle: in questo caso no essendo sullap rima istanziazione (copia) siamo sicuri che
                                        'non si sia ancora lavorato in qualla direzione (loading delle relazioni) e quindi copiamo
                                        'anche quelle collegate che sono interessanti per la copia o meno
                                        For Each strProperty In dpvDestinationEntity.PropertyNames
                                            ' PropertyNames lists the entry's scalar and complex
                                            ' properties, so navigation properties are never
                                            ' copied. A null value is skipped, so the new instance
                                            ' keeps whatever its constructor set.
                                            Dim varValue As Object = dpvDestinationEntity(strProperty)

                                            'copia l'original value in caso di tipo valore
                                            If Not varValue Is Nothing Then
                                                'Copia le proprietà della stessa classe base che non siano riferimenti (o liste o collezioni) ad altre classi
                                                Dim piProperty As PropertyInfo = objNewDestinationEntity.GetType.GetProperty(strProperty,
                                                        BindingFlags.[Instance] Or BindingFlags.Public)

                                                ' Only writable public instance properties are set.
                                                ' Read-only ones keep the new instance's defaults.
                                                If Not piProperty Is Nothing AndAlso piProperty.CanWrite Then
                                                    Dim varNewValue As Object = varValue
                                                    'if the property is a guid,it could be a key,then check if it is a key
                                                    If TypeOf varValue Is Guid Then
                                                        ' Every Guid value is looked up in the Translator
                                                        ' table, whether it is a key or a reference. A match
                                                        ' is replaced by its Copy, so references between
                                                        ' selected entities point at the new copies. For
                                                        ' example, with a row Original A and Copy B, the
                                                        ' copy's own GUID A and a reference to A in another
                                                        ' copy both become B. A Guid that is not in the
                                                        ' table is kept, so references to entities outside
                                                        ' the selection still point at the originals.
                                                        Dim varOriginalIdentifier As Guid = DirectCast(varValue, Guid)
                                                        'check for a translation of the key
                                                        Dim adrTranslation As DataRow() = dtTranslationTable.Select(String.Format(" Original = '{0}' ", varOriginalIdentifier.ToString))

                                                        If Not adrTranslation Is Nothing AndAlso adrTranslation.Length > 0 Then
                                                            ' If the same Original appears in more than one row,
                                                            ' only the first row found is used.
                                                            Dim drTranslation As DataRow = adrTranslation(0)
                                                            If Not drTranslation.IsNull("Copy") Then
                                                                varNewValue = drTranslation.Item("Copy")
                                                            Else
                                                                ' A translation row with no Copy clears the value
                                                                ' instead of keeping the original.
                                                                varNewValue = Nothing
                                                            End If

                                                        End If

                                                    End If

                                                    piProperty.SetValue(objNewDestinationEntity, varNewValue, Nothing)
                                                End If
                                            End If
                                        Next

                                        'Handle default dispatcher delegate here
                                        'Va inserito qui e non alla creazione perchè dipende da come sono messe le referenze
                                        'In pratica se si gestisce questa routine al momento di riferimento a un elemento
                                        'esso potrebbe essere il caso che non sia ancora completo: tipo due entità si riferiscono a codice fiscale e capitale
                                        'ed entity1.TaxRef si firerisce aicodici fiscali di entity2 ed entity1.CapitalRef riferisce ai capitali di entity2
                                        'ora quando si copia entity1,sperando che l'ordine non sia invertito,entity2 e' gia creato e ok'' (non completamente) ok
                                        'ma quando si va a gestire entity1 le referenze il fatto che l'imposta non sia gestita allora dei 2 datarow
                                        'copy ne viene creato solo uno,magari quello del capitale (nell ordine e' il primo che si gestisce) mentre nell'altro
                                        'non essendo stato copiato automatico tentera di aggiungere la copia del capitale dando errore di primary gia inserita
                                        If TypeOf objSourceEntity Is ISupportEditCopyEntity AndAlso CType(objSourceEntity, ISupportEditCopyEntity).UseDefaultDelegate Then
                                            ' The source entity decides whether the delegate runs,
                                            ' but the delegate is called on the new copy. It runs
                                            ' after all its properties are set and before Add, and
                                            ' receives the destination context, cNewParent and the
                                            ' whole selection dataset.
                                            With CType(objNewDestinationEntity, ISupportEditCopyEntity)
                                                Dim e As New SupportEditCopyEntityEventArgs(cDestinationContext, cNewParent, dsSourceSelection)
                                                .DefaultDelegate.Invoke(Me, e)
                                            End With
                                        End If

                                        ' The copy carries translated keys, so it is added as a
                                        ' new row and never overwrites an existing one. Edited is
                                        ' never counted in this method.
                                        setDst.Add(objNewDestinationEntity)
                                        drResults.Item("Added") += 1

                                        iCachedToSaveCount += 1 'incremnto per il salvataggio parziale

                                        '1° logger
                                        BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, sStringSaveCache, 1)
                                    End If

                                    ' Items skipped because they are missing from the destination
                                    ' do not raise the count. With the default of 100, a save
                                    ' happens after every 101st copied item.
                                    If iCachedToSaveCount > SaveItemLapse AndAlso Not NeedCancel Then
                                        '1° logger
                                        BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSavePartial, sTypeName))
                                        drResults.Item("Saved") += cDestinationContext.SaveChanges
                                        iCachedToSaveCount = 0

                                        '2° logger dentro il loop
                                        BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)
                                        'altra progress bar per il loop in cui sono dentro
                                        gudDestinationProgressBarID = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, SaveItemLapse, sStringSaveCache)
                                    End If

                                    'Check if need Cancel
                                    If NeedCancel Then Exit For
                                Next

                                'Se ce ne fossero alcuni da salvare
                                If iCachedToSaveCount > 0 AndAlso Not NeedCancel Then
                                    '1° logger
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gudDestinationProgressBarID, String.Format(sStringSaveFinal, sTypeName))
                                    drResults.Item("Saved") += cDestinationContext.SaveChanges
                                End If
                                'add to result
                                If Not NeedCancel Then dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drResults)

                            End If

                        End If

                        '2° logger
                        BaseApp.Current.GlobalLogger.PopProgressBar(gudDestinationProgressBarID)

                        'chiudo la progress bar con 1° logger
                        'Check if need Cancel
                        If NeedCancel Then Exit For
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, String.Format(sStringCopyProgress, sTypeName), 1)

                    Next

                    ' The caller's dataset is returned, with the counts added to its Results
                    ' table.
                    dsResults = dsSourceSelection

                Catch ex As Exception
                    ' Rolling back here also discards every batch saved before the failure.
                    tnsDestinationTransaction.Rollback()
                    BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)
                    dsResults = Nothing
                    Throw 're-throw the exception after the log
                Finally
                    If Not NeedCancel AndAlso Not dsResults Is Nothing Then
                        tnsDestinationTransaction.Commit()
                    End If
                    If Not dsResults Is Nothing Then
                        BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsResults.Tables(MIGRATOR_DATATABLE_RESULTS))
                    End If
                End Try
            End Using

            Return dsResults
        End Function

        ''' <summary>
        ''' Builds a new migration dataset. References gets one row per navigation property of every
        ''' type in EntityTypes. Selection then receives the entities of lisOriginal and everything
        ''' reachable through enabled properties, and each EntityBase gets a Translator row. Nothing
        ''' is written, so no transaction is used.
        ''' </summary>
        Public Overridable Function DeReferenceSelection(ByRef cSourceContext As Entity.DbContext,
                                                         ByRef lisOriginal As System.Collections.IEnumerable) As DataSet
            Dim dsResults As DataSet = GetMigrationDataset()

            Try
                Dim dtReferences As DataTable = dsResults.Tables(MIGRATOR_DATATABLE_REFERENCES)
                'Raise progress bar
                BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, sStringDeferenceProgress, 0)
                ' One progress step per type, for gathering its navigation property names.
                Dim gudProgressBarID As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, EntityTypes.Count)

                For Each tpTypeToDeReference As Type In EntityTypes
                    Dim sTypeName As String = tpTypeToDeReference.Name

                    'Cerca le proprietà di tipo collezione
                    Dim astrCollectionProperties As String() = GetCollectionMethods(cSourceContext, tpTypeToDeReference)

                    BaseApp.Current.GlobalLogger.LogProgressBar(gudProgressBarID, String.Format(sStringGetMethods, sTypeName), 0)

                    'datarow esito la fonte per la futura dereferenziazione
                    'LA DATATABLE CONTIENE LE DICHIARAZIONI DI DEREFERENZIAZIONE CIOE COSA FARE IN
                    'PROPOSITO DI UN DETERMINATO TIPO,QUALE PROPRIETA' DI CHE TIPO E COME Faccio CIO'
                    If Not astrCollectionProperties Is Nothing AndAlso astrCollectionProperties.Length > 0 Then 'in caso di property Collection di elementi
                        For Each strProperty As String In astrCollectionProperties
                            Dim drReference As DataRow = dtReferences.NewRow
                            drReference.Item("TypeName") = sTypeName
                            drReference.Item("PropertyName") = strProperty
                            drReference.Item("IsCollectionType") = True
                            drReference.Item("IsEnabled") = True 'default sempre a attivo ma utilizzabile per culsomizzare le azioni di dereferenziazione in base alla tipologia generica che comunque collima con il tipo (ee:Customer e Supplier per i contatti)
                            drReference.Item("Loaded") = 0
                            dtReferences.Rows.Add(drReference)
                        Next
                    End If

                    'Cerca le proprietà di tipo riferimento
                    Dim astrReferenceProperties As String() = GetReferenceMethods(cSourceContext, tpTypeToDeReference)

                    If Not astrReferenceProperties Is Nothing AndAlso astrReferenceProperties.Length > 0 Then 'in caso di property Reference
                        For Each strProperty As String In astrReferenceProperties
                            Dim drReference As DataRow = dtReferences.NewRow
                            drReference.Item("TypeName") = sTypeName
                            drReference.Item("PropertyName") = strProperty
                            drReference.Item("IsCollectionType") = False
                            drReference.Item("IsEnabled") = True 'default sempre a attivo ma utilizzabile per culsomizzare le azioni di dereferenziazione in base alla tipologia generica che comunque collima con il tipo (ee:Customer e Supplier per i contatti)
                            drReference.Item("Loaded") = 0
                            dtReferences.Rows.Add(drReference)
                        Next
                    End If

                    BaseApp.Current.GlobalLogger.LogProgressBar(gudProgressBarID, String.Format(sStringGetMethods, sTypeName), 1)
                Next

                'Raise progress bar
                BaseApp.Current.GlobalLogger.PopProgressBar(gudProgressBarID)

                ' Handlers receive the dataset with References filled in before any entity is
                ' loaded. They can clear IsEnabled on rows to skip those properties, because only
                ' enabled rows are followed. If a handler cancels, the dataset comes back with
                ' References filled and Selection empty.
                If OnBeforeDeReferencingSelection(dsResults) Then
                    'Deferenzio le proprietà tracciate nella datatable
                    proDeReferenceSelectionInternal(cSourceContext, lisOriginal, dsResults)
                End If

                'Raise progress bar
                BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, sStringDeferenceFinal, 0)

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)
                dsResults = Nothing
                Throw 're-throw the exception after the log
            Finally
                If Not dsResults Is Nothing Then
                    'inserisce la log tabella delle dereferenziazioni
                    BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, dsResults.Tables(MIGRATOR_DATATABLE_REFERENCES))
                End If
            End Try

            Return dsResults
        End Function

        ''' <summary>
        ''' Every method reads these tables and columns by name. A dataset passed to
        ''' MigrateSelection or CopySelection needs the same shape.
        ''' </summary>
        Public Overridable Function GetMigrationDataset() As DataSet
            Dim dsMigration As New DataSet(MIGRATOR_DATASET_NAME)
            'engine tables
            Dim dtResults As New DataTable(MIGRATOR_DATATABLE_RESULTS)
            dtResults.Columns.Add("TableName", GetType(String))
            dtResults.Columns.Add("Added", GetType(Integer))
            dtResults.Columns.Add("Edited", GetType(Integer))
            dtResults.Columns.Add("Saved", GetType(Integer))
            Dim dtSelection As New DataTable(MIGRATOR_DATATABLE_SELECTION)
            dtSelection.Columns.Add("TypeName", GetType(String))
            dtSelection.Columns.Add("Entity", GetType(Object))
            'DeReferenciing engine
            Dim dtReferences As New DataTable(MIGRATOR_DATATABLE_REFERENCES)
            dtReferences.Columns.Add("TypeName", GetType(String))
            dtReferences.Columns.Add("PropertyName", GetType(Object))
            dtReferences.Columns.Add("IsCollectionType", GetType(Boolean))
            dtReferences.Columns.Add("IsEnabled", GetType(Boolean))
            dtReferences.Columns.Add("Loaded", GetType(Integer))
            Dim dtTranslation As New DataTable(MIGRATOR_DATATABLE_TRANSLATION)
            dtTranslation.Columns.Add("Original", GetType(Guid))
            dtTranslation.Columns.Add("TableName", GetType(String))
            dtTranslation.Columns.Add("Copy", GetType(Guid))

            dsMigration.Tables.Add(dtResults)
            dsMigration.Tables.Add(dtSelection)
            dsMigration.Tables.Add(dtReferences)
            dsMigration.Tables.Add(dtTranslation)

            Return dsMigration
        End Function

        ''' <summary>
        ''' Top-level call: the empty caller name means no property is skipped.
        ''' </summary>
        Protected Overridable Function proDeReferenceSelectionInternal(ByRef cSourceContext As Entity.DbContext,
                                                                       ByRef lisOriginal As System.Collections.IEnumerable,
                                                                       ByRef dsRitorno As DataSet) As Integer
            Return proDeReferenceSelectionInternal(cSourceContext, lisOriginal, dsRitorno, String.Empty)
        End Function

        ' Deferentiate
        ' caso iniziale in cui l'utente ha già in UI la sua selezione:
        ' il chiamante avvia la dereferenization con dereference custom
        ' e a questa si dovrebbe arrivare da configurazione e non manualmente    
        Protected Overridable Function proDeReferenceSelectionInternal(ByRef cSourceContext As Entity.DbContext,
                                                                       ByRef lisOriginal As System.Collections.IEnumerable,
                                                                       ByRef dsRitorno As DataSet, ByRef sCallerReferenceProperty As String) As Integer
            'principio base di deferentiate: ogni entity
            'deve contenere in se tutto quel che serve al suo uso senza
            'cose esterne

            'Questa routine aggiunge elementi alla selezione da dereferenziare e nel contempo
            'li carica COMPLETAMENTE come dereferenziazione definita (proprieta del tipo bloccate e non)

            'LA PROPRIETA' CALLERREFERENCEPROPERTY TRACCIA IL PERCORSO
            'DELLE SUCCESSIVE RICHIAMATE
            'LA LISTA SUCCESSIVA A CAUSA DELLA DEREFERE POTREBBE PUNTARE 
            'A DEI PADRI CHE A LORO VOLTA SONO I FIGLI PER CUI EVITIAMO IL RECURSIVE NEL DETTAGLIO PER NON FARCI LOOP
            'principi logici
            'Se possibile carica il dettaglio dell'estrastale,delle sue schedule standard fino a 3 livelli (schedule>registration>dettagli)

            '-proprieta specifiche (selezionate dall'utente in caso di migrazioni custom):
            '-proprieta base: solo quelle che presentano dipendenze obbligate come il caso delle schedule con i job,registrations e schedule details
            'quindi ricordiamo sempre che dare informazioni extra non è un problema,non darle invece....
            'PRECISAZIONE per i contatti il campo contactid è nella forma padre(contacts)->figlio(customer) per cui
            'non deve essere importato premesso che si importi il customer o meno
            'quindato vanno bene:
            'customers,suppliers,financialschedules e movements. contact

            Dim iReturnCount As Integer = 0
            'name of the typename previously deferenced
            Dim sActualTypeName As String = String.Empty 'used as cache value to improve performance
            'references to dereference for the specific type
            Dim drPropertiesToDeReference As DataRow() = Nothing

            Dim dtSelection As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_SELECTION)
            Dim dtReferences As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_REFERENCES)
            Dim dtTranslation As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_TRANSLATION)

            'Prima di tutto carico nella selezione le entity messe in lista (lisOriginal)
            For Each entEntity In lisOriginal
                ' An entity already in the selection has been, or is being, dereferenced.
                If IsInSelection(dtSelection, entEntity) Then Continue For
                'Name of the entity loading (the base type in case of a dynamic proxy)
                Dim tpEntityType As Type = entEntity.GetType
                ' EF lazy-loading proxies are generated types in the DynamicProxies namespace.
                ' Their base type is the entity class, so the name matches the Type.Name values
                ' used in the References and Selection filters.
                Dim entEntityName As String = If(tpEntityType.FullName.Contains("DynamicProxies"), tpEntityType.BaseType.Name, tpEntityType.Name)

                'Entity references alla selezione: che potra' comunque essergi dopo che ha finito il giro con la sua entita da cui parte
                'e magari completa le referenze potendo caricare tutto tranne i bloccati
                dtSelection.Rows.Add(entEntityName, entEntity)
                ' An entity reached along two paths is added to the selection only once, so it
                ' gets one Selection row and, if it derives from EntityBase, one Translator row.
                ' Only EntityBase entities get a Translator row.
                If TypeOf entEntity Is EntityBase Then
                    'Prepare the translation table for the copy
                    dtTranslation.Rows.Add(DirectCast(entEntity, EntityBase).GUID, entEntityName, Guid.NewGuid)
                End If
                ' Counts only the entities of this list, not those the recursive calls add.
                iReturnCount += 1 'A number of entity are loaded into the selection datatable that must be returned

                'Devo recuperare l'entytry con metodo 1 perchè EF non e' ancora in grado
                'di dirmi le proprieta caricate/non caricate e se lo sono tramite metodo 1
                Dim deEntity As Entity.Infrastructure.DbEntityEntry =
                     cSourceContext.Entry(entEntity)

                If deEntity Is Nothing Then
                    'metodo2
                    cSourceContext.Entry(entEntity).State = Entity.EntityState.Unchanged
                    'punto al vero entyty
                    deEntity = cSourceContext.Entry(entEntity)
                End If
                If Not deEntity Is Nothing Then
                    'PROXY SAFE
                    'EF provides our DbContext with a special caching instance tracking mechanism, so that EF can keep a unique reference to a proxy instance for each entity it loads in.
                    'EF returns the same proxy instance(if that instance is still in the context, that is)
                    'no matter how you access it (e.g. by running different queries and loading related entities through other entities) or which method would return or bring it into the context (e.g. by following a) a navigation property
                    'd find or similar).

                    'To be extra safe, EF will also retrieve the correct (type of) proxy instance for loading a related entity when querying for a navigation property.e.g.
                    'entity.SubEntity.Query.Load(); always loads the data into the relevant SubEntity proxy instance related to the given entity.


                    'Load related collections
                    If entEntityName <> sActualTypeName Then
                        'according to which the property should be loaded
                        'on the provided dereference type
                        drPropertiesToDeReference = dtReferences.Select(
                                String.Format(
                                " IsEnabled = True AND TypeName = '{0}' ",
                                    entEntityName
                                ),
                                " IsCollectionType ASC "
                              )

                        ' The reference rows are selected again only when the type differs from
                        ' the previous entity's type, so a list of one type runs the Select once.
                        ' Sorting on IsCollectionType puts single references before collections.
                        sActualTypeName = entEntityName 'caching to improve performance
                    End If

                    If Not drPropertiesToDeReference Is Nothing AndAlso
                       drPropertiesToDeReference.Length > 0 Then
                        'According to the type and specified properties
                        'load the associated entities and their collections

                        'If entity is detached we attach it as unchanged (WF. 540)
                        If deEntity.State = Entity.EntityState.Detached Then
                            ' The navigation queries below run through this context, so a detached
                            ' entity is attached first. Because it is attached as Unchanged, a
                            ' later SaveChanges on the source context would not write it.
                            cSourceContext.Entry(entEntity).State = Entity.EntityState.Unchanged
                        End If

                        Dim guidProgressBarID As Guid =
                            BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME,
                                                                         drPropertiesToDeReference.Length,
                                                                         String.Format(sStringDeferenceType, entEntityName))

                        For Each drPropertyToDeReference In drPropertiesToDeReference
                            Dim strProperty As String = drPropertyToDeReference("PropertyName")
                            BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarID,
                                                                        String.Format(sStringDeferenceTypeProperty, strProperty, entEntityName), 0)

                            'in caso di property Collection di elementi
                            If strProperty <> sCallerReferenceProperty Then
                                ' sCallerReferenceProperty holds the type name of the entity whose
                                ' property produced this list, so only a property named exactly
                                ' like that type is skipped. For example, items loaded from a
                                ' Customer skip their property named Customer, but a
                                ' back-reference under any other name is followed. The top-level
                                ' call passes an empty string, so nothing is skipped there.
                                Dim blnIsCollectionType As Boolean = drPropertyToDeReference("IsCollectionType")
                                Dim ietBasePropertyReference As IQueryable = Nothing

                                If blnIsCollectionType Then
                                    'In caso di proprieta 'nomeproprietacollection' in realtà noi interroghiamo il repository di questo oggetto per la tabella 'nomeproprietacollection'
                                    'e siccome l'elemento è parte della selezione prevendo che possa essere sia padre sia figlio gli riferimento/apparento le sue subs
                                    'I figli riferiscono noi stessi tipicamente la chiave primaria dell'oggetto padre e non dell'oggetto 'nomeproprietacollection'
                                    'per cui se in questa non specificassimo l'ulteriore chiave della sola migrazione,vale a dire quella dell'oggetto padre
                                    'ci ritroveremmo per effetto della nostra selezione con il repository delle sole subs
                                    'ovverosia tutte le sub di tutti i record selezionati e questo chiaramente non è quel che ci aspettiamo

                                    Dim deCollectionEntity As Entity.Infrastructure.DbCollectionEntry = deEntity.Collection(strProperty)
                                    deCollectionEntity = deEntity.Collection(strProperty)
                                    If Not deCollectionEntity Is Nothing Then
                                        ietBasePropertyReference = deCollectionEntity.Query()
                                    End If
                                Else
                                    'In caso di proprieta 'nomeproprietasingola' in realtà noi interroghiamo il repository di questo oggetto per la tabella 'nomeproprietasingola'
                                    Dim deReferenceEntity As Entity.Infrastructure.DbReferenceEntry = deEntity.Reference(strProperty)

                                    If Not deReferenceEntity Is Nothing Then
                                        ietBasePropertyReference = deReferenceEntity.Query()
                                    End If
                                End If

                                If Not ietBasePropertyReference Is Nothing Then
                                    Dim iLastLoadedCount As Integer = 0
                                    ' The query runs to completion here, before the recursive call
                                    ' sends more queries through the same context.
                                    Dim lisReferenced As System.Collections.IEnumerable = New List(Of Object)(CType(ietBasePropertyReference, IEnumerable(Of Object)))
                                    iLastLoadedCount = proDeReferenceSelectionInternal(
                                                                     cSourceContext,
                                                                     lisReferenced,
                                                                     dsRitorno, entEntityName)
                                    'Aggiungo il contatore
                                    If iLastLoadedCount > 0 Then
                                        ' The same References row is shared by every entity of
                                        ' this type, so Loaded sums over all of them. For example,
                                        ' three selected entities each with four items in this
                                        ' collection give 12. The count covers only the direct
                                        ' results, not what the deeper calls load.
                                        drPropertyToDeReference.Item("Loaded") += iLastLoadedCount
                                    End If
                                End If

                            End If

                            BaseApp.Current.GlobalLogger.LogProgressBar(guidProgressBarID,
                                                                        String.Format(sStringDeferenceTypeProperty, strProperty, entEntityName), 1)
                        Next

                        BaseApp.Current.GlobalLogger.PopProgressBar(guidProgressBarID)
                    End If
                End If

            Next

            'Return the number of entities analyzed 
            Return iReturnCount
        End Function

        Private Shared Function IsInSelection(ByVal dtSelection As DataTable, ByVal entEntity As Object) As Boolean
            For Each drSelected As DataRow In dtSelection.Rows
                If drSelected.Item("Entity") Is entEntity Then Return True
            Next
            Return False
        End Function

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The list is stored as given, not copied, so later changes to it change which types are
        ''' processed. Its order is the processing order of every method. A save happens every 100
        ''' items unless SaveItemLapse is changed.
        ''' </summary>
        Public Sub New(ByVal lisEntityTypesNEW As List(Of Type))
            lisEntityTypes = lisEntityTypesNEW
            iSaveItemLapse = 100
        End Sub

#End Region

    End Class

End Namespace
