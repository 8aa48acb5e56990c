' Supplies data to the archive tree and keeps it current. The sync handler gives each archive node
' its child rows from the shared typed dataset, filling that dataset through data objects only
' when the cached rows are missing. The loading handler builds a SQL query for each node of the
' standards tree and hands back an open reader. OnReload clears the dataset and walks the tree
' with walker_UpdateNode so that visible branches are fetched again. proFindNode reuses the same
' walker to find a node by GUID, using the sOggettoTarget, gGUIDTarget and nNodeTarget fields.
' InitializeReload subscribes the form to the application "Reload" event, and closing the form
' unsubscribes it.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Timers
Imports Aga.Controls.Tree
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Interfaces
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets

Partial Public Class frmArchivio
    Inherits DockContent
    Implements ISupportsEdit, ISupportContextMenuClickAndOpening,
               IWinManagerHelper,
               IFactoryConsumer

#Region " WinManagerCore Variables "

#End Region

#Region " WinManagerCore Functions "

    ''' <summary>
    ''' Answers the tree model's sync request with the DataRows for e.Node's children, read from the
    ''' shared cemfuDataSet. A table is filled from its data object only when the cached selection
    ''' comes back empty, so later syncs reuse rows already loaded. A missing node, or any
    ''' exception, cancels the request with Nothing rows.
    ''' </summary>
    Private Sub model_DataSyncing_Archivio(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs)
      Try
        If (e.Node Is Nothing) Then
          e.SourceRows = Nothing
          e.Cancel = True
        Else
          ' Names the data-object method, e.g. "Azienda" gives "FillAzienda".
          Const sFillMethod As String = "Fill{0}"
          ' Lowercased so that every Case below compares against lowercase literals.
          Dim sNodeGroupName As String = e.Node.GroupName.ToLowerInvariant

          ' CType throws if the consumer source is a different DataSet type; the outer Catch then
          ' cancels the sync.
          Dim dat As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

          ' Created on first use and kept on the form, so every later fill shares one factory.
          If (Me.factory Is Nothing) Then Me.factory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)

          Select Case sNodeGroupName
            Case "Societa".ToLowerInvariant
              ' Companies are loaded all at once (no key) and only while the table is empty; later
              ' syncs reuse them.
              If (dat.Azienda.Rows.Count = 0) Then
                Dim sDO As String = "Azienda"
                Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), Nothing, sDO)
                  Dim datOBJ As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                  datOBJ.Fill(dat, cmd)
                End Using
              End If
              ' An empty filter returns every company, sorted by RagioneSociale.
              e.SourceRows = dat.Azienda.Select(String.Empty, " RagioneSociale ")

            Case "azienda"
              ' The GUID is quoted because it sits inside a DataTable filter expression.
              Dim sGroupFilter As String = String.Format(" GUIDP_Azienda = '{0}'  ", e.Node.GUID.ToString)
              e.SourceRows = dat.Progetto.Select(sGroupFilter, " CI ")
              ' No cached projects for this company triggers a fetch by parent key.
              ' ClearBeforeFill = False keeps the other companies' projects in the table, and the
              ' selection is then run again. A company with no projects fetches again on every
              ' sync.
              If (e.SourceRows.Length = 0) Then
                Dim sDO As String = "Progetto"
                Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), e.Node.GUID, sDO)
                  Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                  cmd.KeyType = enKeyType.Parent
                  cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                  dObj.Fill(dat, cmd)
                End Using
                e.SourceRows = dat.Progetto.Select(sGroupFilter, " CI ")
              End If

            Case "progetto", "listacomponenti"
              ' Under a project, the children are the machines with no parent machine plus the
              ' line machines (flLinea = 1). Under listacomponenti, the node GUID is the parent
              ' machine, and only its non-line components are returned.
              Dim sGroupFilter As String = String.Format(If(sNodeGroupName = "progetto", " (GUIDP_Progetto = '{0}') AND ((GUIDP_Macchina IS NULL ) OR (flLinea = 1)) ", " (GUIDP_Macchina = '{0}') AND (flLinea = 0) "), e.Node.GUID.ToString)
              e.SourceRows = dat.Macchina.Select(sGroupFilter, " CI ")
              If (e.SourceRows.Length = 0) Then
                Dim sDO As String = "Macchina"
                Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), e.Node.GUID, sDO)
                  Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                  cmd.KeyType = enKeyType.Parent
                  cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                  dObj.Fill(dat, cmd)
                End Using
                e.SourceRows = dat.Macchina.Select(sGroupFilter, " CI ")
              End If

              ' se sono presenti i sottonodi macchina, cerca e carica le FT delle macchine
              If (Not (e.SourceRows Is Nothing) AndAlso (e.SourceRows.Length > 0)) Then
                ' One machine loads its technical files with a Parent key. Several machines are
                ' sent in a single call as a semicolon list with a ParentList key, e.g. three rows
                ' give "g1;g2;g3".
                If (e.SourceRows.Length = 1) Then
                  Using cmd As New DataObjectCommand(String.Format(sFillMethod, "FascicoloTecnico"), e.SourceRows(0).Item("GUID"), "FascicoloTecnico", "docFTEsterno")
                    Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)("FascicoloTecnico", True, False)
                    cmd.KeyType = enKeyType.Parent
                    cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                    dObj.Fill(dat, cmd)
                  End Using
                Else
                  ' The builder is created on the first row, so the list never starts with a
                  ' separator.
                  Dim sGUIDs As Text.StringBuilder = Nothing
                  For Each drMacchina As DataRow In e.SourceRows
                    If (sGUIDs Is Nothing) Then
                      sGUIDs = New Text.StringBuilder(drMacchina.Item("GUID").ToString)
                    Else
                      sGUIDs.Append(";")
                      sGUIDs.Append(drMacchina.Item("GUID").ToString)
                    End If
                  Next
                  If Not (sGUIDs Is Nothing) Then
                    Using cmd As New DataObjectCommand(String.Format(sFillMethod, "FascicoloTecnico"), sGUIDs.ToString, "FascicoloTecnico", "docFTEsterno")
                      Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)("FascicoloTecnico", True, False)
                      cmd.KeyType = enKeyType.ParentList
                      cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                      dObj.Fill(dat, cmd)
                    End Using
                  End If
                End If
              End If

            Case "macchina"
              ' Looks up the machine by primary key. On a miss, Macchina is filled with no key and
              ' the lookup is repeated.
              Dim drMacchina As DataRow = dat.Macchina.FindByGUID(e.Node.GUID)
              If (drMacchina Is Nothing) Then
                Dim sDO As String = "Macchina"
                Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), Nothing, sDO)
                  Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                  cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                  dObj.Fill(dat, cmd)
                End Using
                drMacchina = dat.Macchina.FindByGUID(e.Node.GUID)
              End If

              If Not (drMacchina Is Nothing) Then
                ' Technical-file rows of this machine, ordered by NodoSX. They are fetched by
                ' parent key only when none are cached.
                Dim sFT_SQL As String = String.Format(" (GUIDP_Macchina = '{0}') ", e.Node.GUID.ToString)
                Dim FT_Rows As New List(Of DataRow)(dat.FascicoloTecnico.Select(sFT_SQL, " NodoSX "))
                If (FT_Rows.Count = 0) Then
                  Dim sDO As String = "FascicoloTecnico"
                  Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), e.Node.GUID, sDO, "docFTEsterno")
                    Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                    cmd.KeyType = enKeyType.Parent
                    cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                    dObj.Fill(dat, cmd)
                  End Using
                  FT_Rows.AddRange(dat.FascicoloTecnico.Select(sFT_SQL, " NodoSX "))
                End If

                ' The machine row goes last, so the returned array mixes FascicoloTecnico rows
                ' with one Macchina row. If the machine is still not found, SourceRows is left as
                ' the event args already held it.
                FT_Rows.Add(drMacchina)
                e.SourceRows = FT_Rows.ToArray
              End If

            Case Else
              ' Other group names are handled only for NodeOrderedFT nodes. Any other node leaves
              ' the event neither filled nor cancelled.
              If TypeOf e.Node Is NodeOrderedFT Then
                Dim node As NodeOrderedFT = CType(e.Node, NodeOrderedFT)
                ' If the node's own row is not cached, the whole technical file under
                ' node.GUIDRoot is loaded and the lookup is retried.
                Dim drBase As DataRow = dat.FascicoloTecnico.FindByGUID(node.GUID)
                If (drBase Is Nothing) Then
                  Dim sDO As String = "FascicoloTecnico"
                  Using cmd As New DataObjectCommand(String.Format(sFillMethod, sDO), node.GUIDRoot, sDO)
                    Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(sDO, True, False)
                    cmd.KeyType = enKeyType.Parent
                    cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                    dObj.Fill(dat, cmd)
                  End Using
                  drBase = dat.FascicoloTecnico.FindByGUID(node.GUID)
                End If

                If Not (drBase Is Nothing) Then
                  ' Nested-set selection: the descendants are the rows strictly inside the node's
                  ' NodoSX/NodoDX bounds, taken from the node itself, not from drBase. Example:
                  ' bounds 2 and 9 select rows 3–4 and 5–8 and exclude 10–11. No sort order is
                  ' given.
                  e.SourceRows = dat.FascicoloTecnico.Select(String.Format(" NodoSX > {0} AND NodoDX < {1} ", node.NodoSX, node.NodoDX))
                End If
              End If
          End Select
        End If

      Catch expErr As Exception
        ' Any failure cancels the sync and logs the exception instead of propagating it to the
        ' tree model.
        e.SourceRows = Nothing
        e.Cancel = True
        Framework.App.BaseApp.Current.GlobalLogger.Append(expErr)
      End Try
    End Sub

    ''' <summary>
    ''' Feeds the standards tree: picks a SQL query by node group, runs it on a fresh connection,
    ''' and returns the reader in e.DataReader. A missing node or any error cancels the load with a
    ''' Nothing reader.
    ''' </summary>
    Private Sub model_DataLoading_Normativa(sender As ITreeModel, e As BaseTreeModelDataLoadingCancelEventArgs)
      Try
        If (e.Node Is Nothing) Then
          e.Cancel = True
          e.DataReader = Nothing
        Else
          Dim sSQL As String = String.Empty
          Dim lisParams As Dictionary(Of String, Object) = Nothing

          Dim sNodeGroupName As String = e.Node.GroupName.ToLowerInvariant
          ' WatchStart and WatchStop share the key form name + "." + group. WatchStop is reached
          ' only when the reader opens without error.
          Framework.App.BaseApp.Current.GlobalLogger.WatchStart(Me.Name & "." & sNodeGroupName, "Entering event 'model_DataLoading_Normativa'.")

          Select Case sNodeGroupName
            Case "Societa".ToLowerInvariant
              ' Root level. It returns the system standards (SYS = 1), one group row per Tipo of
              ' the non-system, non-CKL standards, and one checklist group row. Group rows carry
              ' their count in Icona, and the TableName column separates real rows from group
              ' rows.
              sSQL = "
      SELECT  [dbo].[Norma].[GUID]
             ,[dbo].[Norma].[Tipo]
             ,[dbo].[Norma].[CI]
             ,[dbo].[Norma].[DS]
             ,[dbo].[Norma].[SYS]
             ,[dbo].[Norma].[Area]
             ,[dbo].[Norma].[Icona]
             ,[dbo].[Norma].[flObsoleto]
             ,[dbo].[Norma].[Localizzazione]
             ,[dbo].[Norma].[TipoCheckList]
             ,[dbo].[Statistiche].[dtModifica]
             ,'Norma' AS [TableName] 
        FROM  [dbo].[Norma] 
                    INNER JOIN [dbo].[Statistiche] ON [dbo].[Norma].[GUID] = [dbo].[Statistiche].[GUID] 
       WHERE  [dbo].[Norma].[SYS] = 1 
UNION SELECT  '00000000-0000-0000-0000-000000000000' AS [GUID]
             ,'CAP'                       AS [Tipo]
             ,[dbo].[Norma].[Tipo]        AS [CI]
             ,''                          AS [DS]
             ,0                           AS [SYS]
             ,''                          AS [Area]
             ,COUNT([dbo].[Norma].[Tipo]) AS [Icona]
             ,0                           AS [flObsoleto]
             ,''                          AS [Localizzazione]
             ,''                          AS [TipoCheckList]
             ,null                        AS [dtModifica]
             ,'NormaGruppo'               AS [TableName] 
        FROM  [dbo].[Norma]  
       WHERE       ([dbo].[Norma].[Tipo] <> 'CKL')
              AND (([dbo].[Norma].[SYS] IS null) OR ([dbo].[Norma].[SYS] = 0)) 
    GROUP BY  [dbo].[Norma].[Tipo] 
UNION SELECT  '00000000-0000-0000-0000-000000000000' AS [GUID]
             ,'CAPCHK'                    AS [Tipo]
             ,''                          AS [CI]
             ,''                          AS [DS]
             ,0                           AS [SYS]
             ,''                          AS [Area]
             ,COUNT([dbo].[Norma].[Tipo]) AS [Icona]
             ,0                           AS [flObsoleto]
             ,''                          AS [Localizzazione]
             ,''                          AS [TipoCheckList]
             ,null                        AS [dtModifica]
             ,'CheckListGruppo'           AS [TableName] 
        FROM  [dbo].[Norma]  
       WHERE  [dbo].[Norma].[Tipo] = 'CKL' 
    GROUP BY  [dbo].[Norma].[Tipo] 
    ORDER BY  [dbo].[Norma].[SYS]  DESC
             ,[dbo].[Norma].[Tipo] ASC
             ,[dbo].[Norma].[CI]   ASC;"

            ' With no Tag, the query returns the checklists that have no TipoCheckList, plus one
            ' group row per TipoCheckList with its count in Icona. With a Tag, it returns the
            ' non-system checklists of that type.
            Case "checklistgruppo"
              If (String.IsNullOrEmpty(CStr(e.Node.Tag))) Then
                sSQL = "
      SELECT  [dbo].[Norma].[GUID]
             ,[dbo].[Norma].[Tipo]
             ,[dbo].[Norma].[CI]
             ,[dbo].[Norma].[DS]
             ,[dbo].[Norma].[SYS]
             ,[dbo].[Norma].[Area]
             ,[dbo].[Norma].[Icona]
             ,[dbo].[Norma].[flObsoleto]
             ,[dbo].[Norma].[Localizzazione]
             ,[dbo].[Norma].[TipoCheckList]
             ,[dbo].[Statistiche].[dtModifica]
             ,'Norma' AS [TableName] 
        FROM  [dbo].[Norma] 
                    INNER JOIN [dbo].[Statistiche] ON [dbo].[Norma].[GUID] = [dbo].[Statistiche].[GUID] 
       WHERE  [dbo].[Norma].[Tipo] = 'CKL' AND [dbo].[Norma].[TipoCheckList] IS null
UNION SELECT  '00000000-0000-0000-0000-000000000000' AS [GUID]
             ,'CAPCHK'                      AS [Tipo]
             ,[dbo].[Norma].[TipoCheckList] AS [CI]
             ,''                            AS [DS]
             ,0                             AS [SYS]
             ,''                            AS [Area]
             ,COUNT([dbo].[Norma].[Tipo])   AS [Icona]
             ,0                             AS [flObsoleto]
             ,''                            AS [Localizzazione]
             ,''                            AS [TipoCheckList]
             ,null                          AS [dtModifica]
             ,'CheckListGruppo'             AS [TableName] 
        FROM  [dbo].[Norma] 
       WHERE  [dbo].[Norma].[Tipo] = 'CKL' AND [dbo].[Norma].[TipoCheckList] IS NOT null
    GROUP BY  [dbo].[Norma].[TipoCheckList]
    ORDER BY  [dbo].[Norma].[TipoCheckList] ASC
             ,[dbo].[Norma].[CI]            ASC;"

              Else
                sSQL = "
  SELECT  [dbo].[Norma].[GUID]
         ,[dbo].[Norma].[Tipo]
         ,[dbo].[Norma].[CI]
         ,[dbo].[Norma].[DS]
         ,[dbo].[Norma].[SYS]
         ,[dbo].[Norma].[Area]
         ,[dbo].[Norma].[Icona]
         ,[dbo].[Norma].[flObsoleto]
         ,[dbo].[Norma].[Localizzazione]
         ,[dbo].[Norma].[TipoCheckList]
         ,[dbo].[Statistiche].[dtModifica]
         ,'Norma' AS [TableName] 
    FROM  [dbo].[Norma] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Norma].[GUID] = [dbo].[Statistiche].[GUID] 
   WHERE      (([dbo].[Norma].[SYS] IS null) OR ([dbo].[Norma].[SYS] = 0)) 
          AND  ([dbo].[Norma].[Tipo] = 'CKL') 
          AND  ([dbo].[Norma].[TipoCheckList] = @TipoParent)
ORDER BY  [dbo].[Norma].[CI] ASC;"
                ' The Tag value is bound as @TipoParent, not formatted into the SQL text.
                lisParams = New Dictionary(Of String, Object)
                lisParams.Add("@TipoParent", e.Node.Tag)
              End If

            ' Any other group lists the non-system standards whose Tipo equals the node Tag.
            Case Else
              sSQL = "
  SELECT  [dbo].[Norma].[GUID]
         ,[dbo].[Norma].[Tipo]
         ,[dbo].[Norma].[CI]
         ,[dbo].[Norma].[DS]
         ,[dbo].[Norma].[SYS]
         ,[dbo].[Norma].[Area]
         ,[dbo].[Norma].[Icona]
         ,[dbo].[Norma].[flObsoleto]
         ,[dbo].[Norma].[Localizzazione]
         ,[dbo].[Norma].[TipoCheckList]
         ,[dbo].[Statistiche].[dtModifica]
         ,'Norma' AS [TableName] 
    FROM  [dbo].[Norma] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Norma].[GUID] = [dbo].[Statistiche].[GUID] 
   WHERE      (([dbo].[Norma].[SYS] IS null) OR ([dbo].[Norma].[SYS] = 0)) 
          AND  ([dbo].[Norma].[Tipo] = @TipoParent)
ORDER BY  [dbo].[Norma].[CI] ASC;"
              lisParams = New Dictionary(Of String, Object)
              lisParams.Add("@TipoParent", e.Node.Tag)
          End Select

          ' Opens a separate connection built from the "Tree Refresh" connection string, because
          ' the reader keeps its connection open until the consumer closes it.
          Dim cnNew As New SqlConnection(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("Tree Refresh").ConnectionString)
          cnNew.Open()
          Dim cmdNew As New SqlCommand(sSQL, cnNew)
          If (Not (lisParams Is Nothing)) Then
            For Each SqlParameter As KeyValuePair(Of String, Object) In lisParams
              cmdNew.Parameters.AddWithValue(SqlParameter.Key, SqlParameter.Value)
            Next
          End If

          ' CloseConnection makes closing the reader also close cnNew. If ExecuteReader fails, no
          ' reader owns the connection, so it is closed here before rethrowing to the outer Catch.
          Try
            e.DataReader = cmdNew.ExecuteReader(CommandBehavior.CloseConnection)
          Catch
            cnNew.Close()
            Throw
          End Try
          e.Cancel = False
          Framework.App.BaseApp.Current.GlobalLogger.WatchStop(Me.Name & "." & sNodeGroupName, "Exiting event 'model_DataLoading_Normativa'.")
        End If

      Catch expErr As Exception
        e.DataReader = Nothing
        e.Cancel = True
        Framework.App.BaseApp.Current.GlobalLogger.Append(expErr)
      End Try
    End Sub

#End Region

#Region " Form Reload "

    ''' <summary>
    ''' Reloads from the root path.
    ''' </summary>
    Public Function OnReload() As Boolean
      Return OnReload(TreePath.Empty)
    End Function

    ''' <summary>
    ''' Discards every cached row and rebuilds the tree from tPath. Because the sync handler fetches
    ''' only missing rows, clearing ConsumerDataSource is what forces fresh data. The walker then
    ''' refreshes the branches picked by walker_UpdateNode. Returns False only when an exception was
    ''' logged; with no model it does nothing and returns True.
    ''' </summary>
    Public Function OnReload(tPath As TreePath) As Boolean
      Dim boRetVal As Boolean = True

      Dim walker As TreeViewAdvWalker = New TreeViewAdvWalker(
        Me.tvStruttura)
      Dim processHandler As ProcessNodeEventHandler = New ProcessNodeEventHandler(
        AddressOf walker_UpdateNode)

      Try
        ' Paired with EndUpdate in Finally, so the tree repaints even when the reload fails.
        Me.tvStruttura.BeginUpdate()
        Me.ConsumerDataSource.Clear()

        tipProvider.Clear()

        If (Not (Me.model Is Nothing)) Then
          Me.model.ProcessChildren(tPath)

          AddHandler walker.ProcessNode, processHandler
          walker.ProcessTree()
        End If

      Catch expErr As Exception
        boRetVal = False
        Framework.App.BaseApp.Current.GlobalLogger.Append(expErr)

      Finally
        RemoveHandler walker.ProcessNode, processHandler
        processHandler = Nothing

        Me.tvStruttura.EndUpdate()

      End Try

      Return boRetVal
    End Function

#End Region

#Region " WinManager Decorations "

#Region " Reload "

    ''' <summary>
    ''' Undoes InitializeReload when the form closes, so application Reload events no longer reach a
    ''' closed form.
    ''' </summary>
    Private Sub frmArchivio_Closed_Reload(sender As Object, e As EventArgs)
      BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
      RemoveHandler Me.FormClosed, AddressOf frmArchivio_Closed_Reload
    End Sub

    ''' <summary>
    ''' An empty Object forces a full reload, in which every walked node reprocesses its children
    ''' and is descended. Otherwise the form reloads only when Object names one of its scope groups,
    ''' and then refreshes only expanded branches. boForceUpdate keeps its value afterwards and also
    ''' affects reloads run by proFindNode.
    ''' </summary>
    Public Sub BaseApp_Reload(sender As Object, e As OpenDocFormEventArgs)
      If (String.IsNullOrEmpty(e.[Object])) Then
        ' force reload
        Me.boForceUpdate = True
        Me.OnReload()
        Return
      End If

      If (GroupNameScopes.Contains(e.[Object])) Then
        Me.boForceUpdate = False
        Me.OnReload()
      End If
    End Sub

    ''' <summary>
    ''' Walker callback that refreshes a node's children when the node is expanded, when a forced
    ''' update is on, or when the view's leaf state disagrees with the BaseNode in Tag. It expects
    ''' Tag to hold a BaseNode.
    ''' </summary>
    Private Sub walker_UpdateNode(sender As Object, e As ProcessNodeEventArgs)
      Dim boExpanded As Boolean = False
      Dim bNode As BaseNode = If(((Not (e.Node.Tag Is Nothing)) AndAlso (TypeOf e.Node.Tag Is BaseNode)), DirectCast(e.Node.Tag, BaseNode), Nothing)

      ' Example: a collapsed node shown as a leaf whose BaseNode now reports children gets its
      ' children reprocessed. Its descendants are not walked, because boExpanded stays False.
      If ((e.Node.IsExpanded Or Me.boForceUpdate) OrElse (e.Node.IsLeaf <> bNode.IsLeaf)) Then
        Dim tModel As ITreeModel = bNode.Model
        Dim tPath As TreePath = TreePath.Empty

        If (Not (tModel Is Nothing)) Then
          ' The two model types build paths differently. Other model types get no refresh.
          If (TypeOf tModel Is BaseTreeModel) Then
            Dim BTreeModel As BaseTreeModel = CType(tModel, BaseTreeModel)
            tPath = BTreeModel.GetPath(bNode)
            BTreeModel.ProcessChildren(tPath)
          ElseIf (TypeOf tModel Is BaseOrderedTreeModel) Then
            Dim BOTreeModel As BaseOrderedTreeModel = CType(tModel, BaseOrderedTreeModel)
            tPath = BOTreeModel.GetPath(bNode, False)
            BOTreeModel.ProcessChildren(tPath)
          End If
        End If

        ' Collapsed branches are skipped unless the update is forced, which keeps a normal reload
        ' limited to what is visible.
        boExpanded = (e.Node.IsExpanded Or Me.boForceUpdate)

      End If
      e.ProcessDescendants = boExpanded
    End Sub

#End Region

#End Region

#Region " Funzioni e comandi particolari frmArchivio "

    ''' <summary>
    ''' Searches the whole tree without refreshing nodes.
    ''' </summary>
    Protected Function proFindNode(sOggetto As String, gGUID As Guid) As Boolean
      Return proFindNode(sOggetto, gGUID, False, Nothing)
    End Function

    ''' <summary>
    ''' Stores the target in fields read by walker_SearchNode and resets nNodeTarget before walking.
    ''' When boReload is set, the update handler is attached before the search handler, so each node
    ''' is refreshed before it is tested. Passing rootNode limits the walk to that branch.
    ''' </summary>
    Protected Function proFindNode(sOggetto As String, gGUID As Guid, boReload As Boolean, rootNode As TreeNodeAdv) As Boolean
      Dim boFound As Boolean = False

      Me.sOggettoTarget = sOggetto
      Me.gGUIDTarget = gGUID

      Dim bindProcess As ProcessNodeEventHandler = Nothing
      Dim walker As TreeViewAdvWalker = New TreeViewAdvWalker(
        Me.tvStruttura)

      If (boReload) Then
        bindProcess = New ProcessNodeEventHandler(
        AddressOf walker_UpdateNode)
        AddHandler walker.ProcessNode, bindProcess
      End If

      Dim bindSearch As ProcessNodeEventHandler = New ProcessNodeEventHandler(
        AddressOf walker_SearchNode)
      AddHandler walker.ProcessNode, bindSearch

      Try
        nNodeTarget = Nothing
        If (rootNode Is Nothing) Then
          walker.ProcessTree()
        Else
          walker.ProcessBranch(rootNode)
        End If

        'Risultato: il nodo trovato esiste.
        boFound = (Not (Me.nNodeTarget Is Nothing))

      Catch expErr As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(expErr)

      Finally
        ' The walker raises ProcessNode to both handlers, so each one is detached even after a
        ' failure.
        If (Not (bindProcess Is Nothing)) Then
          RemoveHandler walker.ProcessNode, bindProcess
          bindProcess = Nothing
        End If
        RemoveHandler walker.ProcessNode, bindSearch
        bindSearch = Nothing

      End Try

      Return boFound
    End Function

    ''' <summary>
    ''' Walker callback that matches a node by GUID, stores it in nNodeTarget and stops the walk.
    ''' With no object name or an empty target GUID it stops at once.
    ''' </summary>
    Private Sub walker_SearchNode(sender As Object, e As ProcessNodeEventArgs)

      If (String.IsNullOrEmpty(Me.sOggettoTarget) Or (Me.gGUIDTarget = Guid.Empty)) Then
        e.StopProcessing = True
        Return
      End If

      If ((Not (e.Node.Tag Is Nothing)) AndAlso (TypeOf e.Node.Tag Is BaseNode)) Then
        Dim bNode As BaseNode = DirectCast(e.Node.Tag, BaseNode)
        Dim sNodeObject As String = bNode.GroupName

        If (bNode.GUID = gGUIDTarget) Then
          e.StopProcessing = True
          Me.nNodeTarget = e.Node
          Return

        Else
          ' For kinds other than Macchina and FascicoloTecnico, a non-matching node of the
          ' target's own kind is not entered, e.g. searching a Progetto skips the contents of
          ' other projects. Machines and technical files can sit below nodes of their own kind, so
          ' their searches leave ProcessDescendants unchanged.
          If ((sOggettoTarget <> "Macchina") And (sOggettoTarget <> "FascicoloTecnico")) Then
            If (sNodeObject = sOggettoTarget) Then
              e.ProcessDescendants = False
              Return
            Else
              e.ProcessDescendants = True
            End If
          End If

        End If

      End If

    End Sub

#End Region

#Region "Novità"

    ''' <summary>
    ''' Wires the form into application reloads. It sets the group names that trigger a reload for
    ''' this archive type and subscribes to "Reload", with a close handler to unsubscribe. If any
    ''' step fails, both subscriptions are removed.
    ''' </summary>
    Public Sub InitializeReload()
      Try
        AddHandler Me.FormClosed, AddressOf frmArchivio_Closed_Reload

        If (Me.ArchiveType = enArchiveType.Normativa) Then
          ' BaseApp_Reload matches these names with List.Contains, which is case-sensitive.
          Me.lisGroupNameScopes = New List(Of String)({"Norma"})
        Else
          Me.lisGroupNameScopes = New List(Of String)({"Azienda", "Progetto", "Macchina", "FascicoloTecnico"})
        End If

        BaseApp.Current.AddCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)

      Catch expErr As Exception
        RemoveHandler Me.FormClosed, AddressOf frmArchivio_Closed_Reload
        Framework.App.BaseApp.Current.GlobalLogger.Append(expErr)
        BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)(
        "Reload", AddressOf BaseApp_Reload)
      End Try
    End Sub

#Region " DragDrop Decorations "

    ''' <summary>
    ''' Setting a new node (reference comparison) starts a 1500 ms System.Timers.Timer if none is
    ''' running, and resets nDragOverNodeLastCheck. Moving to another node keeps the running timer.
    ''' Setting Nothing stops, unhooks and disposes the timer. Elapsed is raised on a thread-pool
    ''' thread unless a SynchronizingObject is set.
    ''' </summary>
    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property DragOverNode As BaseNode
      Get
        Return nDragOverNode
      End Get
      Protected Set(value As BaseNode)
        If (Not (Me.nDragOverNode Is value)) Then
          Me.nDragOverNode = value

          If (Me.nDragOverNode Is Nothing) Then
            If (Not (Me.timDragOverTimer Is Nothing)) Then
              Me.timDragOverTimer.Enabled = False
              RemoveHandler Me.timDragOverTimer.Elapsed, AddressOf AsyncTimer_Elapsed
              Me.timDragOverTimer.Dispose()
              Me.timDragOverTimer = Nothing
            End If

          Else
            If (Me.timDragOverTimer Is Nothing) Then
              Me.nDragOverNodeLastCheck = Nothing
              ' AutoReset defaults to True, so Elapsed keeps firing every 1500 ms until the timer
              ' is disabled.
              Me.timDragOverTimer = New System.Timers.Timer(1500)
              AddHandler Me.timDragOverTimer.Elapsed, AddressOf AsyncTimer_Elapsed
              Me.timDragOverTimer.Enabled = True
            End If

          End If

        End If
      End Set
    End Property

#End Region

#Region "Novità WinManager"

    ''' <summary>
    ''' The GroupNames handled by this form.  
    ''' This list is populated in InitializeReload, and used in 
    ''' BaseApp_Reload to determine whether the form needs to
    ''' be reloaded.
    ''' </summary>
    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property GroupNameScopes As List(Of String)
      Get
        ' Returns the stored list itself, so changing its contents changes which Reload requests
        ' this form answers.
        Return Me.lisGroupNameScopes
      End Get
      Protected Set(value As List(Of String))
        Me.lisGroupNameScopes = value
      End Set
    End Property

#End Region

#Region "Factory per Azioni"

#End Region

#End Region

  End Class
