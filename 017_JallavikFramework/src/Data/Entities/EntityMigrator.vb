' Copies Entity Framework entities of a configured list of types from a source DbContext into a
' destination DbContext, inside one destination transaction per call, and reports per-type counts
' in a DataSet. DeReferenceSelection walks the navigation properties of a starting set of entities
' and records every reachable entity in the Selection table, plus a new Guid for each EntityBase
' in the Translator table. MigrateSelection and CopySelection then consume that same DataSet,
' while MigrateAll reads whole source sets instead. All write paths share the batching, overwrite
' and cancellation settings held in the instance fields, and report progress through the
' application's global logger.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Reflection

Namespace Jallavik.Framework.Data.Entities

  Public Class EntityMigrator

#Region "Constants"

    ''' <summary>
    ''' Names of the DataSet and its four tables built by GetMigrationDataset; every method looks
    ''' tables up by these names, so a DataSet supplied by a caller must use exactly these names.
    ''' </summary>
    Public Const MIGRATOR_DATASET_NAME As String = "Migrator"
    Public Const MIGRATOR_DATATABLE_RESULTS As String = "Results"
    Public Const MIGRATOR_DATATABLE_SELECTION As String = "Selection"
    Public Const MIGRATOR_DATATABLE_REFERENCES As String = "References"
    Public Const MIGRATOR_DATATABLE_TRANSLATION As String = "Translator"

#End Region

#Region "Iternal Variables"

    ''' <summary>
    ''' Created on first use by the Events property; OnBeforeDeReferencingSelection checks this
    ''' field directly, so raising the event never allocates the list when no handler was ever
    ''' added.
    ''' </summary>
    Private cEvents As ComponentModel.EventHandlerList = Nothing

    ''' <summary>
    ''' The migration and copy methods process only these types, in this list's order, saving each
    ''' type's changes before the next type starts; navigation rows in References are also built
    ''' only for these types.
    ''' </summary>
    Private lisEntityTypes As List(Of Type)

    ''' <summary>
    ''' Number of pending items after which a partial SaveChanges runs; the constructor sets it to
    ''' 100.
    ''' </summary>
    Private iSaveItemLapse As Integer
    ''' <summary>
    ''' Polled between items and between types; once true, no further saves run, the current type's
    ''' Results row is dropped and the transaction is not committed.
    ''' </summary>
    Private boNeedCancel As Boolean
    Private boOverwriteExistingDestinationFile As Boolean
    ''' <summary>
    ''' When true, an entity whose key already exists in the destination has its current values
    ''' overwritten and is counted as Edited; when false it is left as is, counted neither as Added
    ''' nor Edited, yet it still counts toward the save batch in MigrateAll and MigrateSelection.
    ''' </summary>
    Private boOverwriteExistingDestinationEntities As Boolean

#End Region

#Region "Static Methods"

    ''' <summary>
    ''' Classifies a migration by which side is the application's own connection manager, compared
    ''' by reference rather than by connection string: source is it gives Export, destination is it
    ''' gives Import, neither gives Transfer. If both arguments are that same object, Export wins
    ''' because the source is checked first; Unknown is never returned here.
    ''' </summary>
    Public Shared Function GetMigrationType(ByRef cnnSourceConnection As Sql.clConnectionManager, ByRef cnnDestinationConnection As Sql.clConnectionManager) As enMigrationType

      Dim cSignificativeConnection As Sql.clConnectionManager = Framework.App.BaseApp.Current.ConnectionMan

      If ReferenceEquals(cnnSourceConnection, cSignificativeConnection) Then

        Return enMigrationType.Export

      ElseIf ReferenceEquals(cnnDestinationConnection, cSignificativeConnection) Then

        Return enMigrationType.Import

      End If

      Return enMigrationType.Transfer

    End Function

    ''' <summary>
    ''' Returns the SQLite file path from the connection's "Data Source" entry, preferring the
    ''' destination when both sides are SQLite. When neither side is SQLite, or reading the entry
    ''' throws (for instance on a null connection), the result is an empty string rather than an
    ''' exception.
    ''' </summary>
    Public Shared Function GetMigrationFileName(ByRef cnnSourceConnection As Sql.clConnectionManager, ByRef cnnDestinationConnection As Sql.clConnectionManager) As String

      Dim sRitorno As String = String.Empty

      Try

        If cnnDestinationConnection.DatabaseType = enDBMSTypes.SQLite Then

          sRitorno = CStr(cnnDestinationConnection.MyConnection.Item("Data Source"))

        ElseIf cnnSourceConnection.DatabaseType = enDBMSTypes.SQLite Then

          sRitorno = CStr(cnnSourceConnection.MyConnection.Item("Data Source"))

        End If

      Catch ex As Exception

        sRitorno = String.Empty

      End Try

      Return sRitorno

    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Lazily creates the handler list, so the custom event's AddHandler creates it on the first
    ''' subscription.
    ''' </summary>
    Protected ReadOnly Property Events As ComponentModel.EventHandlerList
      Get
        If cEvents Is Nothing Then cEvents = New ComponentModel.EventHandlerList
        Return cEvents
      End Get
    End Property

    ''' <summary>
    ''' Raises BeforeDeReferencingSelection with the freshly built DataSet and returns True when the
    ''' dereferencing walk may proceed. With no subscribers it returns True without creating the
    ''' handler list; with subscribers, a handler that sets Cancel makes it return False.
    ''' </summary>
    Protected Function OnBeforeDeReferencingSelection(ByRef dsResults As DataSet) As Boolean

      Dim boRitorno As Boolean = True

      If Me.cEvents IsNot Nothing AndAlso Me.Events.Item("BeforeDeReferencingSelection") IsNot Nothing Then

        Dim eArgs As New CancelEventArgs(Of DataSet)(dsResults)

        RaiseEvent BeforeDeReferencingSelection(Me, eArgs)

        boRitorno = Not eArgs.Cancel

      End If

      Return boRitorno

    End Function

    ''' <summary>
    ''' Stored under a string key in the shared EventHandlerList rather than in a backing delegate
    ''' field; add and remove combine or strip the delegate under that key, and RaiseEvent reads the
    ''' combined delegate at the moment of raising.
    ''' </summary>
    Public Custom Event BeforeDeReferencingSelection As EventHandler(Of CancelEventArgs(Of DataSet))

      AddHandler(value As EventHandler(Of CancelEventArgs(Of DataSet)))

        Dim hHandler As EventHandler(Of CancelEventArgs(Of DataSet)) = CType(Me.Events.Item("BeforeDeReferencingSelection"), EventHandler(Of CancelEventArgs(Of DataSet)))

        If hHandler Is Nothing Then
          Me.Events.AddHandler("BeforeDeReferencingSelection", value)
          Return
        End If

        Me.Events.Item("BeforeDeReferencingSelection") = CType([Delegate].Combine(hHandler, value), EventHandler(Of CancelEventArgs(Of DataSet)))

      End AddHandler

      RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DataSet)))

        Dim hHandler As EventHandler(Of CancelEventArgs(Of DataSet)) = CType(Me.Events.Item("BeforeDeReferencingSelection"), EventHandler(Of CancelEventArgs(Of DataSet)))

        If hHandler Is Nothing Then
          Me.Events.RemoveHandler("BeforeDeReferencingSelection", value)
          Return
        End If

        Me.Events.Item("BeforeDeReferencingSelection") = CType([Delegate].Remove(hHandler, value), EventHandler(Of CancelEventArgs(Of DataSet)))

      End RemoveHandler

      RaiseEvent(sender As Object, e As CancelEventArgs(Of DataSet))

        Dim hHandler As EventHandler(Of CancelEventArgs(Of DataSet)) = CType(Me.Events.Item("BeforeDeReferencingSelection"), EventHandler(Of CancelEventArgs(Of DataSet)))

        ' A null delegate means nobody is subscribed, so raising does nothing.
        If hHandler IsNot Nothing Then hHandler.Invoke(sender, e)

      End RaiseEvent

    End Event

#End Region

#Region "Properties"

    ''' <summary>
    ''' GetMigrationType produces only Export, Import and Transfer.
    ''' </summary>
    Public Enum enMigrationType As Integer
      Export = 2600
      Import = 2700
      Transfer = 2800
      ' ADR's migrator before it reads its arguments: no type given yet
      Unknown = 0
    End Enum

#Region "Public Properties"

    ''' <summary>
    ''' The setter is protected, so outside callers fix the list through the constructor, though the
    ''' list object returned here can still be modified.
    ''' </summary>
    Public Overridable Property EntityTypes As List(Of Type)
      Get
        Return Me.lisEntityTypes
      End Get
      Protected Set(value As List(Of Type))
        Me.lisEntityTypes = value
      End Set
    End Property

    ''' <summary>
    ''' Batch size for partial saves. MigrateAll saves when the pending count reaches this value,
    ''' while MigrateSelection and CopySelection save only when it exceeds it; zero or a negative
    ''' value makes every item trigger a save in all three. It is also the step count of the
    ''' pending-items progress bar.
    ''' </summary>
    Public Overridable Property SaveItemLapse As Integer
      Get
        Return Me.iSaveItemLapse
      End Get
      Set(value As Integer)
        Me.iSaveItemLapse = value
      End Set
    End Property

    ''' <summary>
    ''' The methods never reset this flag, so after a cancelled run it must be cleared before a
    ''' later run can save or commit anything.
    ''' </summary>
    Public Overridable Property NeedCancel As Boolean
      Get
        Return Me.boNeedCancel
      End Get
      Set(value As Boolean)
        Me.boNeedCancel = value
      End Set
    End Property

    Public Overridable Property OverwriteExistingDestinationFile As Boolean
      Get
        Return Me.boOverwriteExistingDestinationFile
      End Get
      Set(value As Boolean)
        Me.boOverwriteExistingDestinationFile = value
      End Set
    End Property

    Public Overridable Property OverwriteExistingDestinationEntities As Boolean
      Get
        Return Me.boOverwriteExistingDestinationEntities
      End Get
      Set(value As Boolean)
        Me.boOverwriteExistingDestinationEntities = value
      End Set
    End Property

#End Region

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Copies every row of each listed type's source set into the destination set and returns a new
    ''' migration DataSet whose Results table holds one row per completed type. Entities are matched
    ''' by primary key; missing ones are added as the very objects read from the source, existing
    ''' ones are overwritten or skipped according to OverwriteExistingDestinationEntities. All
    ''' partial saves run inside one destination transaction committed only at the end, so they
    ''' become durable together or not at all.
    ''' </summary>
    Public Overridable Function MigrateAll(ByRef cSourceContext As DbContext, ByRef cDestinationContext As DbContext) As DataSet

      ' Created up front, so it is non-null on the success path and lets the Finally block commit.
      Dim dsRitorno As DataSet = Me.GetMigrationDataset

      Using dbTransaction = cDestinationContext.Database.BeginTransaction()

        Try

          For Each tTypeName As Type In Me.EntityTypes

            Dim sTypeName As String = tTypeName.Name

            Dim iSaveLapse As Integer = 0

            ' Non-generic sets by runtime type, since the entity types are known only from the
            ' list.
            Dim cSourceSet As DbSet = cSourceContext.Set(tTypeName)
            Dim cDestinationSet As DbSet = cDestinationContext.Set(tTypeName)

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Trasferimento elementi di tipo '{0}' in corso...", sTypeName), 0)

            ' A progress bar with SaveItemLapse steps shows how many items wait for the next save;
            ' it is popped and pushed again after every partial save so its count restarts.
            Dim gProgressBar As Guid = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

            ' A type missing from either context produces no Results row, but its progress bars
            ' are still opened and closed.
            If cSourceSet IsNot Nothing AndAlso cDestinationSet IsNot Nothing Then

              ' Key property names of the destination model; the values below are gathered in this
              ' order because DbSet.Find expects composite key values in key order.
              Dim sKeyNames() As String = cDestinationContext.GetKeyNames(tTypeName)

              Dim drNew As DataRow = dsRitorno.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow

              drNew("TableName") = sTypeName
              drNew("Added") = 0
              drNew("Edited") = 0
              drNew("Saved") = 0

              ' AsNoTracking reads the entities without attaching them to the source context,
              ' which is what allows these same objects to be added to the destination context
              ' below.
              For Each oNew As Object In cSourceSet.AsNoTracking

                Dim oFind As Object

                Dim xKeyValues(sKeyNames.Length - 1) As Object

                For iIndex As Integer = 0 To xKeyValues.Length - 1

                  xKeyValues(iIndex) = tTypeName.GetProperty(sKeyNames(iIndex)).GetValue(oNew, Nothing)

                Next

                ' Find looks in the destination's locally tracked entities first and then queries
                ' the database, so an entity added earlier in this run and not yet saved is also
                ' found.
                oFind = cDestinationSet.Find(xKeyValues)

                If oFind Is Nothing Then

                  cDestinationSet.Add(oNew)

                  drNew("Added") += 1

                ElseIf Me.OverwriteExistingDestinationEntities Then

                  ' Copies the source object's scalar values onto the tracked destination entity,
                  ' marking changed properties as modified; the source object itself is not
                  ' attached.
                  cDestinationContext.Entry(oFind).CurrentValues.SetValues(oNew)

                  drNew("Edited") += 1

                End If

                ' Counts every processed item, including existing ones skipped when overwriting is
                ' off.
                iSaveLapse += 1

                App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"), 1)

                ' With SaveItemLapse 100 and 250 source rows, saves run after items 100 and 200,
                ' and the last 50 are written by the final save after the loop.
                If iSaveLapse >= Me.SaveItemLapse AndAlso Not Me.NeedCancel Then

                  App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio parziale elementi di tipo '{0}'", sTypeName))

                  ' SaveChanges returns the number of state entries written, so Saved can differ
                  ' from Added plus Edited.
                  drNew("Saved") += cDestinationContext.SaveChanges
                  iSaveLapse = 0

                  App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

                  gProgressBar = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

                End If

                ' Cancellation stops reading further rows; items already added but not saved stay
                ' pending in the destination context and are not saved by this method.
                If Me.NeedCancel Then Exit For

              Next

              ' Flushes the remainder of an incomplete batch.
              If iSaveLapse > 0 AndAlso Not Me.NeedCancel Then

                App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio finale elementi di tipo '{0}'", sTypeName))

                drNew("Saved") += cDestinationContext.SaveChanges

              End If

              ' A cancelled type leaves no Results row, so the returned table lists only types
              ' that finished.
              If Not Me.NeedCancel Then dsRitorno.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drNew)

            End If

            ' Pops whichever bar is current, which after partial saves is the last one pushed.
            App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

            If Me.NeedCancel Then Exit For

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Trasferimento elementi di tipo '{0}' in corso...", sTypeName), 1)

          Next

        Catch ex As Exception

          ' Rolling back and then nulling the result is what keeps the Finally block from
          ' committing; the exception is logged and rethrown to the caller.
          dbTransaction.Rollback()

          App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)

          dsRitorno = Nothing

          Throw

        Finally

          ' Commit happens only on a successful, uncancelled run; a cancelled run reaches End
          ' Using with the transaction still uncommitted.
          If Not Me.NeedCancel AndAlso dsRitorno IsNot Nothing Then dbTransaction.Commit()

          ' The Results table is logged at Info level even for a cancelled run.
          If dsRitorno IsNot Nothing Then App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsRitorno.Tables(MIGRATOR_DATATABLE_RESULTS))

        End Try

      End Using

      Return dsRitorno

    End Function

    ''' <summary>
    ''' Like MigrateAll, but the entities come from the Selection table of dsSourceSelection,
    ''' normally the DataSet returned by DeReferenceSelection, instead of from the source sets, and
    ''' cSourceContext is not used. Results rows are appended to that same DataSet, which is also
    ''' what is returned on success.
    ''' </summary>
    Public Overridable Function MigrateSelection(ByRef cSourceContext As DbContext, ByRef dsSourceSelection As DataSet, ByRef cDestinationContext As DbContext) As DataSet

      Dim dsRitorno As DataSet = Nothing

      Using dbTransaction = cDestinationContext.Database.BeginTransaction()

        Try

          Dim dtSelection As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_SELECTION)

          For Each tTypeName As Type In Me.EntityTypes

            Dim sTypeName As String = tTypeName.Name

            Dim iSaveLapse As Integer = 0

            Dim cDestinationSet As DbSet = cDestinationContext.Set(tTypeName)

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Trasferimento elementi di tipo '{0}' in corso...", sTypeName), 0)

            Dim gProgressBar As Guid = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

            If cDestinationSet IsNot Nothing Then

              ' Picks the selected entities whose recorded type name equals this type's simple
              ' name; DeReferenceSelection records proxy entities under their base type name so
              ' they match here.
              Dim drSelections() As DataRow = dtSelection.Select(String.Format(" TypeName = '{0}' ", sTypeName))

              ' Types with no selected entities get no Results row.
              If drSelections IsNot Nothing AndAlso drSelections.Length > 0 Then

                Dim sKeyNames() As String = cDestinationContext.GetKeyNames(tTypeName)

                Dim drNew As DataRow = dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow

                drNew("TableName") = sTypeName
                drNew("Added") = 0
                drNew("Edited") = 0
                drNew("Saved") = 0

                For Each drSelection In drSelections

                  Dim oNew As Object = drSelection("Entity")

                  Dim oFind As Object

                  Dim xKeyValues(sKeyNames.Length - 1) As Object

                  For iIndex As Integer = 0 To xKeyValues.Length - 1

                    xKeyValues(iIndex) = tTypeName.GetProperty(sKeyNames(iIndex)).GetValue(oNew, Nothing)

                  Next

                  oFind = cDestinationSet.Find(xKeyValues)

                  If oFind Is Nothing Then

                    ' A fresh instance is added and filled with SetValues rather than adding the
                    ' selected object, since that object may still be tracked by the source
                    ' context and Entity Framework refuses an entity tracked by two contexts; only
                    ' scalar values are copied this way, not navigation properties.
                    oFind = Activator.CreateInstance(tTypeName)

                    cDestinationSet.Add(oFind)

                    cDestinationContext.Entry(oFind).CurrentValues.SetValues(oNew)

                    drNew("Added") += 1

                  ElseIf Me.OverwriteExistingDestinationEntities Then

                    cDestinationContext.Entry(oFind).CurrentValues.SetValues(oNew)

                    drNew("Edited") += 1

                  End If

                  iSaveLapse += 1

                  App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"), 1)

                  ' Here a save runs only when the pending count exceeds SaveItemLapse: with 100
                  ' and 250 selected items, saves follow items 101 and 202 and the final save
                  ' writes the last 48.
                  If iSaveLapse > Me.SaveItemLapse AndAlso Not Me.NeedCancel Then

                    App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio parziale elementi di tipo '{0}'", sTypeName))

                    drNew("Saved") += cDestinationContext.SaveChanges
                    iSaveLapse = 0

                    App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

                    gProgressBar = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

                  End If

                  If Me.NeedCancel Then Exit For

                Next

                If iSaveLapse > 0 AndAlso Not Me.NeedCancel Then

                  App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio finale elementi di tipo '{0}'", sTypeName))

                  drNew("Saved") += cDestinationContext.SaveChanges

                End If

                ' A cancelled type leaves no row in the caller's Results table.
                If Not Me.NeedCancel Then dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drNew)

              End If

            End If

            App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

            If Me.NeedCancel Then Exit For

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Trasferimento elementi di tipo '{0}' in corso...", sTypeName), 1)

          Next

          ' Assigned only after every type finished without an exception, so the Finally block
          ' commits exactly when the loop completed; a cancelled run still returns the DataSet but
          ' leaves the transaction uncommitted.
          dsRitorno = dsSourceSelection

        Catch ex As Exception

          dbTransaction.Rollback()

          App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)

          dsRitorno = Nothing

          Throw

        Finally

          If Not Me.NeedCancel AndAlso dsRitorno IsNot Nothing Then dbTransaction.Commit()

          If dsRitorno IsNot Nothing Then App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsRitorno.Tables(MIGRATOR_DATATABLE_RESULTS))

        End Try

      End Using

      Return dsRitorno

    End Function

    ''' <summary>
    ''' Creates new destination entities as copies of selected entities that already exist in the
    ''' destination, giving each copy fresh Guids from the Translator table so the copies refer to
    ''' each other instead of to the originals. Selected entities not found in the destination are
    ''' skipped and counted nowhere. cNewParent is only handed to entities that supply a default
    ''' copy delegate; cSourceContext is not used.
    ''' </summary>
    Public Overridable Function CopySelection(ByRef cSourceContext As DbContext, ByRef dsSourceSelection As DataSet, ByRef cDestinationContext As DbContext, ByVal cNewParent As Object) As DataSet

      Dim dsRitorno As DataSet = Nothing

      Using dbTransaction = cDestinationContext.Database.BeginTransaction()

        Try

          Dim dtSelection As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_SELECTION)

          Dim dtTranslation As DataTable = dsSourceSelection.Tables(MIGRATOR_DATATABLE_TRANSLATION)

          For Each tTypeName As Type In Me.EntityTypes

            Dim sTypeName As String = tTypeName.Name

            Dim iSaveLapse As Integer = 0

            Dim cDestinationSet As DbSet = cDestinationContext.Set(tTypeName)

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Copia elementi di tipo '{0}' in corso...", sTypeName), 0)

            Dim gProgressBar As Guid = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

            If cDestinationSet IsNot Nothing Then

              Dim drSelections() As DataRow = dtSelection.Select(String.Format(" TypeName = '{0}' ", sTypeName))

              If drSelections IsNot Nothing AndAlso drSelections.Length > 0 Then

                Dim sKeyNames() As String = cDestinationContext.GetKeyNames(tTypeName)

                Dim drNew As DataRow = dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).NewRow

                drNew("TableName") = sTypeName
                drNew("Added") = 0
                drNew("Edited") = 0
                drNew("Saved") = 0

                For Each drSelection In drSelections

                  Dim oNew As Object = drSelection("Entity")

                  Dim oFind As Object

                  Dim xKeyValues(sKeyNames.Length - 1) As Object

                  For iIndex As Integer = 0 To xKeyValues.Length - 1

                    xKeyValues(iIndex) = tTypeName.GetProperty(sKeyNames(iIndex)).GetValue(oNew, Nothing)

                  Next

                  oFind = cDestinationSet.Find(xKeyValues)

                  ' Only existing destination entities are copied, and the values come from the
                  ' destination's tracked entry, not from the selected source object.
                  If oFind IsNot Nothing Then

                    Dim cDestinationEntry As DbPropertyValues = cDestinationContext.Entry(oFind).CurrentValues

                    Dim oCopy As Object = Activator.CreateInstance(tTypeName)

                    ' Copies each non-null property value by reflection onto the new instance;
                    ' null values are skipped, so those properties keep whatever the parameterless
                    ' constructor set.
                    For Each sPropertyName As String In cDestinationEntry.PropertyNames

                      Dim oValue As Object = cDestinationEntry.Item(sPropertyName)

                      If oValue IsNot Nothing Then

                        Dim pOriginal As PropertyInfo = oCopy.GetType().GetProperty(sPropertyName, BindingFlags.Public Or BindingFlags.Instance)

                        If pOriginal IsNot Nothing AndAlso pOriginal.CanWrite Then

                          Dim oNewValue As Object = oValue

                          ' Guid values are remapped through the Translator table: with a row
                          ' Original A and Copy A2, a key or foreign-key value A becomes A2; if
                          ' the matching row's Copy is null the property is set to Nothing; a Guid
                          ' that is not listed keeps its value, so links to unselected entities
                          ' are preserved.
                          If TypeOf oValue Is Guid Then

                            Dim gValue As Guid = CType(oValue, Guid)

                            Dim drRows() As DataRow = dtTranslation.Select(String.Format(" Original = '{0}' ", gValue.ToString))

                            If drRows IsNot Nothing AndAlso drRows.Length > 0 Then

                              ' Only the first matching row is used.
                              Dim drRow As DataRow = drRows(0)

                              If Not drRow.IsNull("Copy") Then

                                oNewValue = drRow("Copy")

                              Else

                                oNewValue = Nothing

                              End If

                            End If

                          End If

                          pOriginal.SetValue(oCopy, oNewValue, Nothing)

                        End If

                      End If

                    Next

                    ' The check is made on the selected source object, but the delegate is taken
                    ' from the copy, which is of the same type and so implements the interface
                    ' too; it receives the destination context, the new parent and the whole
                    ' selection DataSet and runs before the copy is added.
                    If TypeOf oNew Is ISupportEditCopyEntity AndAlso CType(oNew, ISupportEditCopyEntity).UseDefaultDelegate Then

                      Dim fActualEntity As ISupportEditCopyEntity = CType(oCopy, ISupportEditCopyEntity)

                      Dim cEventArgs As New Entities.Events.SupportEditCopyEntityEventArgs(cDestinationContext, cNewParent, dsSourceSelection)

                      fActualEntity.DefaultDelegate.Invoke(Me, cEventArgs)

                    End If

                    ' Only copies are counted, as Added; Edited stays zero in this method.
                    cDestinationSet.Add(oCopy)

                    drNew("Added") += 1

                    ' The batch counter advances only for copies, so skipped selections never
                    ' trigger a save.
                    iSaveLapse += 1

                    App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"), 1)

                  End If

                  ' Same exceeds-the-lapse rule as MigrateSelection; the check runs for every
                  ' selection, but the counter has only grown when a copy was made.
                  If iSaveLapse > Me.SaveItemLapse AndAlso Not Me.NeedCancel Then

                    App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio parziale elementi di tipo '{0}'", sTypeName))

                    drNew("Saved") += cDestinationContext.SaveChanges

                    iSaveLapse = 0

                    App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

                    gProgressBar = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.SaveItemLapse, App.BaseApp.GetString("Elementi in cache in attesa di salvataggio"))

                  End If

                  If Me.NeedCancel Then Exit For

                Next

                If iSaveLapse > 0 AndAlso Not Me.NeedCancel Then

                  App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Salvataggio finale elementi di tipo '{0}'", sTypeName))

                  drNew("Saved") += cDestinationContext.SaveChanges

                End If

                If Not Me.NeedCancel Then dsSourceSelection.Tables(MIGRATOR_DATATABLE_RESULTS).Rows.Add(drNew)

              End If

            End If

            App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

            If Me.NeedCancel Then Exit For

            App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetStringFormat("Copia elementi di tipo '{0}' in corso...", sTypeName), 1)

          Next

          ' Set only when every type completed without an exception, which is the condition for
          ' the commit below.
          dsRitorno = dsSourceSelection

        Catch ex As Exception

          dbTransaction.Rollback()

          App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)

          dsRitorno = Nothing

          Throw

        Finally

          If Not Me.NeedCancel AndAlso dsRitorno IsNot Nothing Then dbTransaction.Commit()

          If dsRitorno IsNot Nothing Then App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, Core.Log.enGlobalLoggerSeverity.Info, dsRitorno.Tables(MIGRATOR_DATATABLE_RESULTS))

        End Try

      End Using

      Return dsRitorno

    End Function

    ''' <summary>
    ''' Builds a new migration DataSet describing everything reachable from lisOriginal through
    ''' navigation properties. References gets one enabled row per collection and reference
    ''' navigation name of each listed type; BeforeDeReferencingSelection subscribers may then
    ''' change those rows, since only rows with IsEnabled True are followed, or cancel the walk.
    ''' When not cancelled, the recursive walk fills Selection, Translator and the Loaded counts;
    ''' the DataSet is returned even when the event cancelled the walk.
    ''' </summary>
    Public Overridable Function DeReferenceSelection(ByRef cSourceContext As DbContext, ByRef lisOriginal As IEnumerable) As DataSet

      Dim dsRitorno As DataSet = Me.GetMigrationDataset

      Try

        Dim dtReference As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_REFERENCES)

        App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetString("Dereferenziazione degli elementi selezionati in corso..."), 0)

        ' One step per entity type while the navigation names are collected.
        Dim gProgressBar As Guid = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, Me.EntityTypes.Count)

        For Each tTypeName As Type In Me.EntityTypes

          Dim sTypeName As String = tTypeName.Name

          Dim sCollectionMethods() As String = cSourceContext.GetCollectionMethods(tTypeName)

          App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Recupero metodi per il tipo '{0}'", sTypeName), 0)

          If sCollectionMethods IsNot Nothing AndAlso sCollectionMethods.Length > 0 Then

            For Each sMethodName In sCollectionMethods

              Dim drNew As DataRow = dtReference.NewRow

              drNew("TypeName") = sTypeName
              drNew("PropertyName") = sMethodName
              ' Collection rows are marked True so that, sorted ascending later, single references
              ' are followed before collections.
              drNew("IsCollectionType") = True
              drNew("IsEnabled") = True
              drNew("Loaded") = 0

              dtReference.Rows.Add(drNew)

            Next

          End If

          Dim sReferenceMethods() As String = cSourceContext.GetReferenceMethods(tTypeName)

          If sReferenceMethods IsNot Nothing AndAlso sReferenceMethods.Length > 0 Then

            For Each sMethodName In sReferenceMethods

              Dim drNew As DataRow = dtReference.NewRow

              drNew("TypeName") = sTypeName
              drNew("PropertyName") = sMethodName
              drNew("IsCollectionType") = False
              drNew("IsEnabled") = True
              drNew("Loaded") = 0

              dtReference.Rows.Add(drNew)

            Next

          End If

          App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Recupero metodi per il tipo '{0}'", sTypeName), 1)

        Next

        App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

        ' The same DataSet is passed to the walk, so edits a handler makes to References shape
        ' what is followed.
        If Me.OnBeforeDeReferencingSelection(dsRitorno) Then

          Me.proDeReferenceSelectionInternal(cSourceContext, lisOriginal, dsRitorno)

        End If

        App.BaseApp.Current.GlobalLogger.LogFirstProgressBar(MIGRATOR_DATASET_NAME, App.BaseApp.GetString("Dereferenziazione degli elementi selezionati terminata"), 0)

      Catch ex As Exception

        ' On failure the error is logged, nothing is returned and the exception is rethrown; the
        ' References table is logged only on success.
        App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, ex)

        dsRitorno = Nothing

        Throw

      Finally

        If dsRitorno IsNot Nothing Then App.BaseApp.Current.GlobalLogger.Append(MIGRATOR_DATASET_NAME, dsRitorno.Tables(MIGRATOR_DATATABLE_REFERENCES))

      End Try

      Return dsRitorno

    End Function

    ''' <summary>
    ''' Creates an empty DataSet with the four tables the other methods expect: Results for per-type
    ''' counts, Selection for the type name plus the entity object itself, References for navigation
    ''' names per type with an enable flag and load count, and Translator for the original-to-new
    ''' Guid map. A DataSet built by hand for MigrateSelection or CopySelection must supply these
    ''' tables and columns.
    ''' </summary>
    Public Overridable Function GetMigrationDataset() As DataSet

      Dim dsRitorno As New DataSet(MIGRATOR_DATASET_NAME)

      ' Results

      Dim dtResults As New DataTable(MIGRATOR_DATATABLE_RESULTS)

      dtResults.Columns.Add("TableName", GetType(String))
      dtResults.Columns.Add("Added", GetType(Integer))
      dtResults.Columns.Add("Edited", GetType(Integer))
      dtResults.Columns.Add("Saved", GetType(Integer))

      ' Selection

      Dim dtSelection As New DataTable(MIGRATOR_DATATABLE_SELECTION)

      dtSelection.Columns.Add("TypeName", GetType(String))
      dtSelection.Columns.Add("Entity", GetType(Object))

      ' References

      Dim dtReference As New DataTable(MIGRATOR_DATATABLE_REFERENCES)

      dtReference.Columns.Add("TypeName", GetType(String))
      ' Typed Object, but written and read as a string.
      dtReference.Columns.Add("PropertyName", GetType(Object))
      dtReference.Columns.Add("IsCollectionType", GetType(Boolean))
      dtReference.Columns.Add("IsEnabled", GetType(Boolean))
      dtReference.Columns.Add("Loaded", GetType(Integer))

      ' Translator

      Dim dtTranslator As New DataTable(MIGRATOR_DATATABLE_TRANSLATION)

      ' Original and Copy are Guid columns; CopySelection looks rows up by Original and treats a
      ' null Copy as clearing the value.
      dtTranslator.Columns.Add("Original", GetType(Guid))
      dtTranslator.Columns.Add("TableName", GetType(String))
      dtTranslator.Columns.Add("Copy", GetType(Guid))

      ' ADD

      dsRitorno.Tables.Add(dtResults)
      dsRitorno.Tables.Add(dtSelection)
      dsRitorno.Tables.Add(dtReference)
      dsRitorno.Tables.Add(dtTranslator)

      Return dsRitorno

    End Function

    ''' <summary>
    ''' Entry point of the recursion, with an empty caller property so nothing is skipped.
    ''' </summary>
    Protected Overridable Function proDeReferenceSelectionInternal(ByRef cSourceContext As DbContext, ByRef lisOriginal As IEnumerable, ByRef dsRitorno As DataSet) As Integer
      Return Me.proDeReferenceSelectionInternal(cSourceContext, lisOriginal, dsRitorno, String.Empty)
    End Function

    ''' <summary>
    ''' Adds each not-yet-selected entity of lisOriginal to Selection, follows every enabled
    ''' navigation row of its type and recurses into the related entities, returning how many
    ''' entities this call added, not counting those added by nested calls. The walk ends because an
    ''' entity already in Selection is skipped before any of its properties is followed, so each
    ''' entity is expanded at most once even when references form cycles.
    ''' </summary>
    Protected Overridable Function proDeReferenceSelectionInternal(ByRef cSourceContext As DbContext, ByRef lisOriginal As IEnumerable, ByRef dsRitorno As DataSet, ByRef sCallerReferenceProperty As String) As Integer

      Dim iRitorno As Integer = 0

      Dim sCurrentTypeName As String = String.Empty

      ' Reference rows are cached across iterations and reselected only when the type name
      ' changes, so consecutive entities of one type share one Select.
      Dim drReference() As DataRow = Nothing

      Dim dtSelection As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_SELECTION)
      Dim dtReference As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_REFERENCES)
      Dim dtTranslator As DataTable = dsRitorno.Tables(MIGRATOR_DATATABLE_TRANSLATION)

      For Each oActual As Object In lisOriginal

        ' An entity already in the selection has been, or is being, dereferenced.
        If IsInSelection(dtSelection, oActual) Then Continue For

        Dim tActual As Type = oActual.GetType
        ' Entity Framework change-tracking proxies live in the DynamicProxies namespace and
        ' subclass the entity type, so a proxy of a type named Order is recorded as Order; this
        ' keeps Selection names equal to the names matched later against EntityTypes.
        Dim sTypeName As String = If(tActual.FullName.Contains("DynamicProxies"), tActual.BaseType.Name, tActual.Name)

        dtSelection.Rows.Add(New Object() {sTypeName, oActual})

        If TypeOf oActual Is EntityBase Then

          ' Each EntityBase gets a fresh Guid here; CopySelection uses this Original-to-Copy map
          ' to rewrite keys and references in the copies.
          dtTranslator.Rows.Add(New Object() {CType(oActual, EntityBase).GUID, sTypeName, Guid.NewGuid})

        End If

        iRitorno += 1

        Dim dbEntry As DbEntityEntry = cSourceContext.Entry(oActual)

        If dbEntry Is Nothing Then
          cSourceContext.Entry(oActual).State = EntityState.Unchanged
          dbEntry = cSourceContext.Entry(oActual)
        End If

        If dbEntry IsNot Nothing Then

          If Not sTypeName = sCurrentTypeName Then

            ' Sorted by IsCollectionType ascending, so single references (False) are followed
            ' before collections.
            drReference = dtReference.Select(String.Format(" IsEnabled = True AND TypeName = '{0}' ", sTypeName), " IsCollectionType ASC ")

            sCurrentTypeName = sTypeName

          End If

          If drReference IsNot Nothing AndAlso drReference.Length > 0 Then

            ' A detached entity is attached as Unchanged so its navigation queries can run through
            ' the source context; the Unchanged state marks nothing for saving.
            If dbEntry.State = EntityState.Detached Then

              cSourceContext.Entry(oActual).State = EntityState.Unchanged

            End If

            ' One progress step per enabled navigation property; a bar is pushed and popped for
            ' every entity whose type has any.
            Dim gProgressBar As Guid = App.BaseApp.Current.GlobalLogger.PushProgressBar(MIGRATOR_DATASET_NAME, drReference.Length, App.BaseApp.GetStringFormat("Dereferenziazione delle proprietà per il tipo '{0}'", sTypeName))

            For Each drRow In drReference

              Dim sPropertyName As String = CStr(drRow("PropertyName"))

              App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Dereferenziazione della proprietà '{0}' per il tipo '{1}'", sPropertyName, sTypeName), 0)

              ' The nested call receives the current type name as sCallerReferenceProperty, so
              ' within it a property whose name equals that string is not followed; at the top
              ' level the empty string skips nothing.
              If Not sPropertyName = sCallerReferenceProperty Then

                Dim boCollectionType As Boolean = CBool(drRow("IsCollectionType"))

                Dim cQueryable As IQueryable = Nothing

                If boCollectionType Then

                  Dim dceReferenced As DbCollectionEntry = Nothing

                  dceReferenced = dbEntry.Collection(sPropertyName)

                  dceReferenced = dbEntry.Collection(sPropertyName)

                  ' Query builds a database query for the related entities rather than reading
                  ' what is already loaded.
                  If dceReferenced IsNot Nothing Then cQueryable = dceReferenced.Query

                Else

                  Dim dreReferenced As DbReferenceEntry = dbEntry.Reference(sPropertyName)

                  If dreReferenced IsNot Nothing Then cQueryable = dreReferenced.Query

                End If

                If cQueryable IsNot Nothing Then

                  Dim iActualLoad As Integer = 0

                  ' The query is materialized into a list before recursing, so it has finished
                  ' reading before the nested call issues its own queries on the same context.
                  iActualLoad = Me.proDeReferenceSelectionInternal(cSourceContext, New List(Of Object)(CType(cQueryable, IEnumerable(Of Object))), dsRitorno, sTypeName)

                  If iActualLoad > 0 Then

                    ' Loaded accumulates, per type and property, how many related entities were
                    ' newly added to Selection through it across all entities walked.
                    drRow("Loaded") += iActualLoad

                  End If

                End If

              End If

              App.BaseApp.Current.GlobalLogger.LogProgressBar(gProgressBar, App.BaseApp.GetStringFormat("Dereferenziazione della proprietà '{0}' per il tipo '{1}'", sPropertyName, sTypeName), 1)

            Next

            App.BaseApp.Current.GlobalLogger.PopProgressBar(gProgressBar)

          End If

        End If

      Next

      Return iRitorno

    End Function

    ''' <summary>
    ''' Compares by object identity, so two distinct instances with the same key are both selected;
    ''' the scan is linear in the Selection size, so each check costs more as the walk grows.
    ''' </summary>
    Private Shared Function IsInSelection(ByVal dtSelection As DataTable, ByVal oEntity As Object) As Boolean
      For Each drSelected As DataRow In dtSelection.Rows
        If drSelected("Entity") Is oEntity Then Return True
      Next
      Return False
    End Function

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Stores the caller's list object itself and sets the defaults: save batches of 100, no
    ''' cancellation, and overwriting allowed for both the destination file and existing entities.
    ''' </summary>
    Public Sub New(ByVal lisEntityTypesNEW As List(Of Type))
      Me.lisEntityTypes = lisEntityTypesNEW
      Me.iSaveItemLapse = 100
      Me.boNeedCancel = False
      Me.boOverwriteExistingDestinationFile = True
      Me.boOverwriteExistingDestinationEntities = True
    End Sub

#End Region

  End Class

End Namespace
