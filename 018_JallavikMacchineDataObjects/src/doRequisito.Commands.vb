' Reads and writes rows of the Requisito table in a cemfuDataSet, and builds an index of those
' rows for the clIndexDataset. Fill picks a typed table-adapter query from the command's key type.
' Update saves changed rows and then deleted rows, and reports counts in command.ReturnValue.
' Execute sends the "fillindex" command to FillIndex, which reads rows with a direct SqlClient
' query, gives each row a new GUID and queues delete commands. Each public operation runs between
' DataObjectHelper Before/After calls, and a DataObjectCommandHelper uses cmdhelper_Filter as its
' callback to select rows in memory.
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets

<DataObject("cemfu.sqlclient", "Requisito")>
Partial Public Class doRequisito
  Implements IDataObject(Of DataSet)

#Region " Variables "

  ''' <summary>
  ''' Backing list for Companions; created on first read of the property.
  ''' </summary>
  Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
  ''' <summary>
  ''' Set and returned through FactoryParent; no other code in this class reads it.
  ''' </summary>
  Private cFactoryParent As DataObjectFactory = Nothing
  ''' <summary>
  ''' Backing field for Table; an empty value makes the getter fall back to "Requisito".
  ''' </summary>
  Private sDataObjectTable As String = String.Empty

#End Region 'Variables

#Region " Client Side "

  ''' <summary>
  ''' ds must be a cemfuDataSet, because every fill targets its Requisito table. When BeforeFill
  ''' returns False nothing is loaded, but AfterFill still runs and the same ds instance is
  ''' returned.
  ''' </summary>
  Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill

    If DataObjectHelper.BeforeFill(Me, ds, command) = True Then

      ' The helper gives KeyType, SingleRecord and MultipleRecords from the command, and uses
      ' cmdhelper_Filter for selecting rows in memory.
      Using cmdhelper As New DataObjectCommandHelper(Of RequisitoRow, RequisitoDataTable)(command, AddressOf cmdhelper_Filter)
        Dim cemfu As cemfuDataSet = TryCast(ds, cemfuDataSet)
        Dim bFillGroup As Boolean = False

        Using da As New cemfuDataSetTableAdapters.RequisitoTableAdapter
          Dim sFilter As String = String.Empty

          ' The load parameters under the empty key are optional. "FiltroRaccolte" gives the
          ' filter text, and any non-null "Raccolte" value turns on loading of
          ' RequisitoGruppoView. Without parameters, sFilter stays empty, no group fill happens
          ' and the adapter keeps its own ClearBeforeFill and load option.
          If command.LoadParameters("") IsNot Nothing Then
            Dim oFilter As Object = command.LoadParameters("").Configuration("FiltroRaccolte")
            Dim oRaccolte As Object = command.LoadParameters("").Configuration("Raccolte")

            da.ClearBeforeFill = command.LoadParameters("").ClearBeforeFill
            da.GetAdapter().FillLoadOption = command.LoadParameters("").FillLoadOption

            sFilter = If(oFilter Is Nothing, String.Empty, oFilter.ToString)
            bFillGroup = (oRaccolte IsNot Nothing)
          End If

          ' Query by key type: one GUID, one parent Norma GUID (with or without a filter), a
          ' ";"-separated list of item or parent GUIDs, or the whole table for any other key type.
          Select Case cmdhelper.KeyType
            Case enKeyType.Item
              da.FillByRequisitoGUID(cemfu.Requisito, cmdhelper.SingleRecord)
            Case enKeyType.Parent
              If String.IsNullOrEmpty(sFilter) = True Then
                da.FillByNormaGUID(cemfu.Requisito, cmdhelper.SingleRecord)
                If bFillGroup = True Then
                  ' The group adapter copies the same ClearBeforeFill and FillLoadOption, so both
                  ' tables merge incoming rows the same way.
                  Using dagruppo As New cemfuDataSetTableAdapters.RequisitoGruppoViewTableAdapter
                    dagruppo.ClearBeforeFill = command.LoadParameters("").ClearBeforeFill
                    dagruppo.GetAdapter().FillLoadOption = command.LoadParameters("").FillLoadOption
                    dagruppo.FillByNormaGUID(cemfu.RequisitoGruppoView, cmdhelper.SingleRecord)
                  End Using
                End If
              Else
                ' The rewritten filter is the one passed to both the Requisito query and the group
                ' query below, so the two stay consistent.
                If sFilter.Contains("EHSR") = True Then sFilter = sFilter.Replace("EHSR", "RESS")
                da.FillByNormaGUIDFiltro(cemfu.Requisito, cmdhelper.SingleRecord, sFilter)
                If bFillGroup = True Then
                  Using dagruppo As New cemfuDataSetTableAdapters.RequisitoGruppoViewTableAdapter
                    dagruppo.ClearBeforeFill = command.LoadParameters("").ClearBeforeFill
                    dagruppo.GetAdapter().FillLoadOption = command.LoadParameters("").FillLoadOption
                    dagruppo.FillByNormaGUIDGruppo(cemfu.RequisitoGruppoView, cmdhelper.SingleRecord, sFilter)
                  End Using
                End If
              End If
            Case enKeyType.ItemList
              da.FillByItemList(cemfu.Requisito, cmdhelper.MultipleRecords, ";")
            Case enKeyType.ParentList
              da.FillByParentList(cemfu.Requisito, cmdhelper.MultipleRecords, ";")
            Case Else
              da.Fill(cemfu.Requisito)
          End Select
        End Using

      End Using

    End If

    DataObjectHelper.AfterFill(Me, ds, command)

    Return ds

  End Function
  ''' <summary>
  ''' Saves in two passes: changed rows that match the command's key, then every deleted row in the
  ''' table. Counts go into a brace-delimited string, e.g. three matching rows of which two changed
  ''' give "{TOTAL.Requisito=3;UPDATE.Requisito=2;}".
  ''' </summary>
  Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Update

    If DataObjectHelper.BeforeUpdate(Me, ds, command) = True Then

      Using cmdhelper As New DataObjectCommandHelper(Of RequisitoRow, RequisitoDataTable)(command, AddressOf cmdhelper_Filter)
        Dim cemfu As cemfuDataSet = TryCast(ds, cemfuDataSet)

        Dim i As Integer = 0
        Dim sbTotal As New StringBuilder("{")

        Try
          Dim rows() As RequisitoRow = cmdhelper.Filter(cemfu.Requisito)

          If rows IsNot Nothing AndAlso rows.Length > 0 Then
            sbTotal.AppendFormat("TOTAL.{0}={1};", Me.Table, rows.Length)
            ' A single matching row is sent only if its state is not Unchanged; otherwise no
            ' UPDATE entry is written.
            If rows.Length = 1 Then
              Dim row As RequisitoRow = rows(0)
              If row.RowState <> DataRowState.Unchanged Then
                Using da As New cemfuDataSetTableAdapters.RequisitoTableAdapter()
                  i = da.Update(row)
                End Using
                sbTotal.AppendFormat("UPDATE.{0}={1};", Me.Table, i)
              End If
            Else
              ' With several matches, the rows are selected again limited to Added or
              ' ModifiedCurrent, so the adapter gets only changed rows.
              Dim aRows() As RequisitoRow = cmdhelper.Filter(cemfu.Requisito, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
              If aRows IsNot Nothing AndAlso aRows.Length > 0 Then
                Using da As New cemfuDataSetTableAdapters.RequisitoTableAdapter()
                  i = da.Update(aRows)
                End Using
                sbTotal.AppendFormat("UPDATE.{0}={1};", Me.Table, i)
              End If
            End If
          End If

          ' Deleted rows are taken from the whole table, not limited by the command's key, and get
          ' their own TOTAL and DELETE entries.
          Dim aDelRows() As RequisitoRow = DirectCast(cemfu.Requisito.Select(String.Empty, String.Empty, DataViewRowState.Deleted), RequisitoRow())
          If aDelRows IsNot Nothing AndAlso aDelRows.Length > 0 Then
            sbTotal.AppendFormat("TOTAL.{0}={1};", Me.Table, aDelRows.Length)
            Using da As New cemfuDataSetTableAdapters.RequisitoTableAdapter()
              i = da.Update(aDelRows)
            End Using
            sbTotal.AppendFormat("DELETE.{0}={1};", Me.Table, i)
          End If

        Catch exDB As DBConcurrencyException
          sbTotal.Append("!"c)
          sbTotal.Append(exDB.Message)
          command.LastException = exDB
          command.CommandState = enDataObjectCommandState.Aborted

        Catch ex As Exception
          sbTotal.Append("!"c)
          sbTotal.Append(ex.Message)
          command.LastException = ex
          command.CommandState = enDataObjectCommandState.Aborted

        Finally
          sbTotal.Append("}"c)
          command.ReturnValue = sbTotal.ToString()
        End Try

      End Using

    End If

    ' AfterUpdate runs even when BeforeUpdate returned False.
    DataObjectHelper.AfterUpdate(Me, ds, command)

    Return ds

  End Function
  ''' <summary>
  ''' Guarded by BeforeUpdate but closed with AfterExecute. Names are compared in lower case, so
  ''' "FillIndex" matches, and any other name leaves ReturnValue untouched.
  ''' </summary>
  Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

    If DataObjectHelper.BeforeUpdate(Me, ds, command) = True Then

      Using cmdhelper As New DataObjectCommandHelper(Of RequisitoRow, RequisitoDataTable)(command, AddressOf cmdhelper_Filter)
        Select Case command.Name.ToLowerInvariant()
          Case "fillindex"
            command.ReturnValue = Me.FillIndex(ds, command)
        End Select
      End Using

    End If

    DataObjectHelper.AfterExecute(Me, ds, command)

    Return ds

  End Function

  ''' <summary>
  ''' Builds a DataTable.Select expression. The list cases check whether the semicolon list contains
  ''' the row's GUID text: the list "a;b" matches a row whose GUID converts to "b". Other key types
  ''' give an empty expression, which selects every row. A State of 0 means none was given, so
  ''' Select uses its default row state.
  ''' </summary>
  Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of RequisitoRow, RequisitoDataTable), ByVal e As DataObjectCommandHelperFilterCancelEventArgs(Of RequisitoRow, RequisitoDataTable))
    Dim sFilter As New StringBuilder(1024)

    Select Case sender.KeyType
      Case enKeyType.Item
        sFilter.AppendFormat(" GUID = '{0}' ", sender.SingleRecord.ToString)
      Case enKeyType.Parent
        sFilter.AppendFormat(" GUIDP_Norma = '{0}' ", sender.SingleRecord.ToString)
      Case enKeyType.ItemList
        sFilter.AppendFormat(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
      Case enKeyType.ParentList
        sFilter.AppendFormat(" '{0}' LIKE '%' + CONVERT(GUIDP_Norma,'System.String') + '%' ", sender.MultipleRecords)
    End Select

    If e.State = 0 Then
      e.Rows = DirectCast(e.Table.Select(sFilter.ToString, e.Order), RequisitoRow())
    Else
      e.Rows = DirectCast(e.Table.Select(sFilter.ToString, e.Order, e.State), RequisitoRow())
    End If
  End Sub
  ''' <summary>
  ''' KeyValue resolution: a Guid becomes padreGUID. A string without ";" is parsed with New Guid,
  ''' which throws on text that is not a GUID. A string containing ";" is kept as a GUID list.
  ''' Nothing leaves both empty.
  ''' </summary>
  Public Function FillIndex(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As clIndexDataset

    Dim spesentiGUID As String = String.Empty
    Dim padreGUID As Guid = Guid.Empty

    If command.KeyValue IsNot Nothing Then
      If TypeOf command.KeyValue Is Guid Then
        padreGUID = CType(command.KeyValue, Guid)
      Else
        spesentiGUID = command.KeyValue.ToString
        If String.IsNullOrEmpty(spesentiGUID) = False AndAlso spesentiGUID.Contains(";"c) = False Then
          padreGUID = New Guid(spesentiGUID)
          spesentiGUID = String.Empty
        End If
      End If
    End If

    ' A clIndexDataset already in ReturnValue is reused, so index results from several calls can
    ' build up in one object.
    Dim cds As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
    If cds Is Nothing Then cds = New clIndexDataset

    Dim sbQuery As New StringBuilder("SELECT GUID, GUIDP_Norma, NodoSX, NodoDX")
    Dim sbFromWhere As New StringBuilder(" FROM Requisito")
    Dim sbOrderBy As String = String.Empty
    Dim bRoot As Boolean = False
    Dim sListParam As String = Nothing

    ' Four query shapes: an explicit GUID list, the parent list stored under "Norma" in the index,
    ' the index's last Norma GUID, or the single padreGUID. Every branch sets bRoot.
    If String.IsNullOrEmpty(spesentiGUID) = False Then
      sbFromWhere.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@List, @Separator) ) ")
      sListParam = spesentiGUID
      bRoot = True
    Else
      If padreGUID = Guid.Empty Then
        Dim opadre As Object = cds("Norma")

        If String.IsNullOrEmpty(opadre) = False Then
          sbFromWhere.Append(" WHERE GUIDP_Norma IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@List, @Separator) ) ")
          sListParam = CStr(opadre)
          sbOrderBy = " ORDER BY GUIDP_Norma, NodoSX "
          bRoot = True
        Else
          sbFromWhere.AppendFormat(" WHERE GUIDP_Norma = '{0}' ", cds.GetLastItemGUID("Norma").ToString)
          sbOrderBy = " ORDER BY NodoSX "
          bRoot = True
        End If
      Else
        sbFromWhere.AppendFormat(" WHERE GUID = '{0}' ", padreGUID.ToString)
        bRoot = True
      End If
    End If
    If sbFromWhere Is Nothing = False Then
      sbQuery.Append(sbFromWhere.ToString)
      If String.IsNullOrEmpty(sbOrderBy) = False Then sbQuery.Append(sbOrderBy)
    End If

    ' Progress is reported at 0 before the query and at 1 after reading.
    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, GetString("requisiti")), 0)

    Dim sb As StringBuilder = Nothing

    ' Uses the connection registered under "doRequisito.FillIndex" rather than the table adapter's
    ' connection.
    Using scn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doRequisito.FillIndex").ConnectionString)
      scn.Open()
      Using cmd As New SqlClient.SqlCommand(sbQuery.ToString(), scn)
        ' Only the list-based queries contain @List and @Separator, so the parameters are added
        ' just when sListParam was set.
        If sListParam IsNot Nothing Then
          cmd.Parameters.AddWithValue("@List", sListParam)
          cmd.Parameters.AddWithValue("@Separator", ";")
        End If
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

        ' Each row gets a fresh GUID. Its parent GUID is resolved through FindReplaceGUID, and the
        ' row's old/new pair is recorded with AppendReplaceGUID after the index row is added.
        While dr.Read
          Dim itemGUID As Guid = DirectCast(dr("GUID"), Guid)
          Dim nGUID As Guid = Guid.NewGuid
          Dim GUIDP_Norma As Guid = DirectCast(dr("GUIDP_Norma"), Guid)
          Dim nGUIDP_Norma As Guid = cds.FindReplaceGUID(GUIDP_Norma)

          Call cds.AddIndexRow(itemGUID, GUIDP_Norma, CInt(dr("NodoSX")), CInt(dr("NodoDX")), nGUID, nGUIDP_Norma, "GUIDP_Norma", "Requisito")
          Call cds.AppendReplaceGUID(itemGUID, nGUID)

          ' sb collects the original GUIDs joined by ";". If no rows are read it stays Nothing,
          ' and no index entry or delete command is added.
          If sb Is Nothing Then
            sb = New StringBuilder(1024)
          Else
            sb.Append(";"c)
          End If
          sb.Append(itemGUID.ToString)
        End While
        dr.Close()
      End Using

      scn.Close()
    End Using

    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, GetString("requisiti")), 1)
    command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, GetString("requisiti")), 1)

    If sb Is Nothing = False Then
      Dim sList As String = sb.ToString
      ' Stored in the same ";"-joined form that this method reads back from the "Norma" entry.
      cds.Item("Requisito") = sList

      If bRoot = True Then
        ' Queues deletes for the Requisito rows, the relRTFAllegato rows keyed by GUIDP_RTFField
        ' and the Statistiche rows for the same list. The last two pass Integer.MaxValue - 1 and
        ' Integer.MaxValue as the first argument; the first uses the overload without it.
        cds.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Requisito", "GUID", sList, ";"), GetString("requisiti"))
        cds.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sList, ";"), String.Format(Constants.RELSFORATTACH_MASK, GetString("requisiti")))
        cds.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sList, ";"), String.Format(Constants.STATSFOR_MASK, GetString("requisiti")))
      End If
    End If

    Return cds

  End Function

#End Region ' Client Side

#Region " Companions "

  ''' <summary>
  ''' The list is created with capacity 10 on first access, and the same instance is returned after
  ''' that.
  ''' </summary>
  ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
    Get
      If lisCompanions Is Nothing Then
        lisCompanions = New List(Of IDataObjectCompanion)(10)
      End If
      Return lisCompanions
    End Get
  End Property

  Property FactoryParent() As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
    Get
      Return cFactoryParent
    End Get
    Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
      cFactoryParent = value
    End Set
  End Property

  Property Table() As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
    Get
      ' Nothing or an empty string falls back to "Requisito"; Update uses this name in its count
      ' labels.
      If String.IsNullOrEmpty(sDataObjectTable) = True Then sDataObjectTable = "Requisito"
      Return sDataObjectTable
    End Get
    Set(ByVal Value As String)
      sDataObjectTable = Value
    End Set
  End Property

#End Region 'Companions

End Class
