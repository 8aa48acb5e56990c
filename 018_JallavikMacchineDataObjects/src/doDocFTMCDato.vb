' Loads, saves and indexes rows of the docFTMCDato table in a cemfuDataSet. Fill reads
' command.KeyValue as a single GUID, a semicolon-separated GUID list or nothing, and picks the
' matching table adapter fill. Update writes added and modified rows, then deleted rows, and
' records the outcome on the command. Execute routes the "fillindex" command name to FillIndex.
' FillIndex reads GUIDs straight through ADO.NET, records them in a clIndexDataset paired with
' newly generated GUIDs, and queues matching delete statements. Each verb runs its body only when
' the DataObjectHelper Before hook returns True, and its After hook is called in either case.
Imports System.Text
Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.DataObjects.Library.Enums

<DataObject("cemfu.sqlclient", "docFTMCDato")>
Public Class doDocFTMCDato
  Implements IDataObject(Of DataSet)

  Public Sub New()
    MyBase.New()
  End Sub

#Region "Command Verb Implementations"

#Region "Fill"

  Public Function Fill(ByVal ds As System.Data.DataSet,
                       ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill

    ' TryCast yields Nothing instead of throwing when ds is some other DataSet type.
    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)

    If DataObjectHelper.BeforeFill(Me, cemfuDataSet, command) = True Then

      Dim theValue As String = String.Empty
      Dim theGUIDValue As Guid = Guid.Empty

      ' A Guid key is used as is. A string without ";" must parse as a GUID, and the string is
      ' then cleared so the single-GUID branch runs. A string containing ";" stays a list, so
      ' "g1;g2" goes to FillByItemList. No key, or an empty string, loads the whole table.
      If command.KeyValue IsNot Nothing Then
        If TypeOf (command.KeyValue) Is Guid Then
          theGUIDValue = CType(command.KeyValue, Guid)
        Else
          theValue = command.KeyValue.ToString
          If Not String.IsNullOrEmpty(theValue) AndAlso Not theValue.Contains(";") Then
            If Not Guid.TryParse(theValue, theGUIDValue) Then
              ' A non-GUID single key such as "abc" returns ds untouched, and this early return
              ' also skips AfterFill.
              Return ds
            End If
            theValue = String.Empty
          End If
        End If
      End If

      Using docFTMCDatoTableAdapterInst As New docFTMCDatoTableAdapter

        ' When load parameters exist under the empty key, they override the adapter's
        ' ClearBeforeFill and FillLoadOption before any fill runs.
        If command.LoadParameters(String.Empty) IsNot Nothing Then
          docFTMCDatoTableAdapterInst.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
          docFTMCDatoTableAdapterInst.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
        End If

        If Not String.IsNullOrEmpty(theValue) Then
          docFTMCDatoTableAdapterInst.FillByItemList(cemfuDataSet.docFTMCDato, theValue, ";")
        Else
          If theGUIDValue = Guid.Empty Then
            docFTMCDatoTableAdapterInst.Fill(cemfuDataSet.docFTMCDato)
          Else
            docFTMCDatoTableAdapterInst.FillByMCDatoGUID(cemfuDataSet.docFTMCDato, theGUIDValue)
          End If
        End If
      End Using
    End If

    ' AfterFill also runs when BeforeFill returned False.
    DataObjectHelper.AfterFill(Me, ds, command)

    Return ds

  End Function

  ''' <summary>
  ''' The same list instance is returned on every call, so callers add companions to it directly.
  ''' </summary>
  Private m_companions As New List(Of IDataObjectCompanion)
  Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
    Get
      Return m_companions
    End Get
  End Property

#End Region

#Region "Update"

  Public Function Update(ByVal ds As System.Data.DataSet,
                         ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Update

    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
    Dim rowCount As Integer = 0

    If DataObjectHelper.BeforeUpdate(Me, cemfuDataSet, command) Then
      Dim retVal As String = " returns "
      Try
        Using adapterInst As New docFTMCDatoTableAdapter
          ' Added and modified rows are sent first and deleted rows in a second pass. rowCount is
          ' overwritten by the second pass, but both counts end up in retVal, for example "
          ' returns  docFTMCDato=3 docFTMCDato=1".
          rowCount = adapterInst.Update(CType(cemfuDataSet.docFTMCDato, System.Data.DataTable).Select(Nothing, Nothing, System.Data.DataViewRowState.Added Or System.Data.DataViewRowState.ModifiedCurrent))
          retVal &= " docFTMCDato=" & rowCount
          rowCount = adapterInst.Update(CType(cemfuDataSet.docFTMCDato, System.Data.DataTable).Select(Nothing, Nothing, System.Data.DataViewRowState.Deleted))
          retVal &= " docFTMCDato=" & rowCount
        End Using
      Catch e As System.Data.DBConcurrencyException
        ' The exception message is appended to the counts gathered so far, and the command is
        ' marked Aborted with the exception kept for the caller.
        retVal &= " " & e.Message
        command.LastException = e
        command.CommandState = enDataObjectCommandState.Aborted
      Catch ex As Exception
        retVal &= " " & ex.Message
        command.LastException = ex
        command.CommandState = enDataObjectCommandState.Aborted
      Finally
        ' ReturnValue is set whether the update succeeded or failed, as long as BeforeUpdate
        ' allowed it to run.
        command.ReturnValue = retVal
      End Try
    End If

    DataObjectHelper.AfterUpdate(Me, cemfuDataSet, command)

    Return ds

  End Function


#End Region

#Region "Execute"

  Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
    ' An empty cemfuDataSet is substituted so the hooks never receive Nothing. In that case the
    ' caller gets this new dataset back rather than ds.
    If cemfuDataSet Is Nothing Then cemfuDataSet = New cemfuDataSet()

    If DataObjectHelper.BeforeExecute(Me, cemfuDataSet, command) = True Then
      ' The command name is compared in lowercase. Any name other than "fillindex" does nothing
      ' beyond the hooks.
      Select Case command.Name.ToLower
        Case "fillindex"
          ' FillIndex reads any existing index from command.ReturnValue, and its result replaces
          ' that value here.
          command.ReturnValue = Me.FillIndex(ds, command)
      End Select
    End If

    DataObjectHelper.AfterExecute(Me, cemfuDataSet, command)

    Return cemfuDataSet

  End Function

#End Region

#End Region

#Region "Properties"

  Public Property FactoryParent As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent

  Dim sDataObjectTable As String
  ''' <summary>
  ''' The table name falls back to "docFTMCDato" whenever it is unset or has been set to an empty
  ''' string.
  ''' </summary>
  Public Property Table As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
    Get
      If String.IsNullOrEmpty(sDataObjectTable) Then
        sDataObjectTable = "docFTMCDato"
      End If
      Return sDataObjectTable
    End Get
    Set(ByVal value As String)
      sDataObjectTable = value
    End Set
  End Property

  ''' <summary>
  ''' Builds a SELECT of GUID and parent GUID, runs it, and adds one index row per result. It
  ''' returns the index passed in through command.ReturnValue, or a new one if there was none.
  ''' </summary>
  Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset

    Dim theValue As String = String.Empty
    Dim theGUIDValue As Guid = Guid.Empty

    If command.KeyValue IsNot Nothing Then
      If TypeOf (command.KeyValue) Is Guid Then
        theGUIDValue = CType(command.KeyValue, Guid)
      Else
        theValue = command.KeyValue.ToString
        If (Not String.IsNullOrEmpty(theValue)) AndAlso (Not theValue.Contains(";")) Then
          ' New Guid throws on a string that is not a GUID, so here a bad single key ends in an
          ' exception rather than the early return used by Fill.
          theGUIDValue = New Guid(theValue)
          theValue = String.Empty
        End If
      End If
    End If

    ' An index already carried in ReturnValue is reused, so rows from this call accumulate with
    ' those already in it.
    Dim indexDataset = TryCast(command.ReturnValue, clIndexDataset)
    If indexDataset Is Nothing Then
      indexDataset = New clIndexDataset()
    End If

    Dim sqlQuery As New StringBuilder("SELECT GUID, GUIDP_docFTMC")
    Dim sqlFrom As New StringBuilder(" FROM docFTMCDato")
    Dim isFiltered As Boolean = False
    Dim listValue As String = Nothing

    ' The filter is chosen in this order: an explicit key list; then the parent GUID list stored
    ' in the index under "docFTMC"; then the index's last docFTMC item GUID; and an explicit
    ' single GUID filters on that row alone.
    If Not String.IsNullOrEmpty(theValue) Then
      sqlFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@itemList, ';') ) ")
      listValue = theValue
      isFiltered = True
    Else
      If theGUIDValue = Guid.Empty Then
        Dim lastValue = indexDataset("docFTMC")
        If Not String.IsNullOrEmpty(CStr(lastValue)) Then
          sqlFrom.Append(" WHERE GUIDP_docFTMC IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@itemList, ';') ) ")
          listValue = CStr(lastValue)
          isFiltered = True
        Else
          sqlFrom.AppendFormat(" WHERE GUIDP_docFTMC  = '{0}' ", indexDataset.GetLastItemGUID("docFTMC").ToString())
          isFiltered = True
        End If
      Else
        sqlFrom.AppendFormat(" WHERE GUID = '{0}' ", theGUIDValue.ToString())
        isFiltered = True
      End If
    End If

    sqlQuery.Append(sqlFrom.ToString())

    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("dati targhe di marcatura CE")), 0)

    Dim completeValue As StringBuilder = Nothing

    Using connection As SqlConnection = New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTMCDato.FillIndex").ConnectionString)
      connection.Open()
      Using command1 As SqlCommand = New SqlCommand(sqlQuery.ToString(), connection)
        If listValue IsNot Nothing Then
          ' @itemList is bound only for the two list filters. The single-GUID filters embed the
          ' formatted GUID text in the SQL directly.
          command1.Parameters.AddWithValue("@itemList", listValue)
        End If
        Dim reader As SqlDataReader = command1.ExecuteReader()
        While reader.Read
          Dim value As Guid = reader("GUID")
          ' Each row gets a freshly generated GUID idp. The parent GUID is looked up through
          ' FindReplaceGUID, and value is then paired with idp through AppendReplaceGUID.
          Dim idp As Guid = Guid.NewGuid()
          Dim valuep As Guid = reader("GUIDP_docFTMC")
          Dim idpcurr As Guid = indexDataset.FindReplaceGUID(valuep)
          indexDataset.AddIndexRow(value, valuep, idp, idpcurr, "GUIDP_docFTMC", "docFTMCDato")
          indexDataset.AppendReplaceGUID(value, idp)
          ' This builds a ";"-joined list of the GUIDs read, so rows g1 and g2 give "g1;g2". It
          ' stays Nothing when the query returns no rows.
          If completeValue Is Nothing Then
            completeValue = New StringBuilder(1024)
          Else
            completeValue.Append(";")
          End If
          completeValue.Append(value.ToString)
        End While
        reader.Close()
      End Using
      connection.Close()
    End Using

    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("dati targhe di marcatura CE")), 1)

    ' With no rows, nothing is stored under "docFTMCDato" and no delete commands are queued.
    If completeValue IsNot Nothing Then
      Dim cv As String = completeValue.ToString()
      indexDataset("docFTMCDato") = cv
      If isFiltered Then
        ' Deletes for the docFTMCDato rows are queued with the GUID list inlined as a literal for
        ' dbo.F_Split.
        indexDataset.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTMCDato", "GUID", cv, ";"), BaseApp.GetString("dati targhe di marcatura CE"))
        ' Related relRTFAllegato and Statistiche deletes are queued with explicit values
        ' 2147483646 and Integer.MaxValue (2147483647). The docFTMCDato delete above is queued
        ' without a value.
        indexDataset.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", cv, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("dati targhe di marcatura CE")))
        indexDataset.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", cv, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("dati targhe di marcatura CE")))
      End If
    End If

    Return indexDataset

  End Function

#End Region

End Class
