' Loads, saves and runs named commands for the norPericolo table of the cemfu typed dataset,
' acting as a data object for the Jallavik library. Fill, Update and Execute each sit between the
' library helper's Before and After calls. Each builds a command helper whose filter callback,
' cmdhelper_Filter, turns the command's key into a DataTable.Select expression over the in-memory
' rows. Load parameters under the empty key supply the "Locale", "Master" and "Raccolte" settings
' that choose the adapter query or filter; the language defaults to the application localisation
' or "IT". GenerateShadowFromMaster finds or builds an "SHA" copy of a master row,
' RemoveUnUsedShadow drops an unsaved, unreferenced one, and FillIndex lists matching GUIDs and
' queues delete statements for them.
Imports System.Text
Imports Jallavik.Macchine.Datasets

<Jallavik.DataObjects.Library.DataObject("cemfu.sqlclient", "norPericolo")>
Partial Public Class doPericolo

    Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet)

    ''' <summary>
    ''' Created on first read of Companions and then reused, so every caller of the property shares
    ''' one list.
    ''' </summary>
    Private lisCompanions As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) = Nothing
    ''' <summary>
    ''' Only stored and returned through FactoryParent; no method of this class reads it.
    ''' </summary>
    Private cFactoryParent As Jallavik.DataObjects.Library.DataObjectFactory = Nothing
    ''' <summary>
    ''' An empty or Nothing value makes the Table getter fall back to "norPericolo".
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

#Region " Public Methods "

    ''' <summary>
    ''' Loads norPericolo rows into ds with the table adapter query chosen by the command's key
    ''' type, then optionally loads collection rows through FillRaccolte. The same ds instance is
    ''' returned. When BeforeFill returns False no loading happens, but AfterFill still runs. ds is
    ''' expected to be a cemfuDataSet, because the adapters fill its typed norPericolo table.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill

        If Jallavik.DataObjects.Library.DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' aggiunge la parte di query
            Using cmdhelper As New Jallavik.DataObjects.Library.DataObjectCommandHelper(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable)(command, AddressOf cmdhelper_Filter)

                Dim myDataSet As Macchine.Datasets.cemfuDataSet = TryCast(ds, Macchine.Datasets.cemfuDataSet)
                ' Becomes True only when the load parameters carry a "Raccolte" entry; its value
                ' is never read, only its presence.
                Dim bFillRaccolte As Boolean = False
                ' Like "Raccolte", only the presence of "Master" matters; it switches the
                ' whole-table and parent queries to their master variants.
                Dim bFillMaster As Boolean = False
                ' Kept apart from cLingua so the collection branch can tell "no locale requested"
                ' from the default language.
                Dim cLocale As Object = Nothing
                ' Default language: the application localisation upper-cased, or "IT" when it is
                ' empty. For example, "it" becomes "IT".
                Dim cLingua As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "IT", Framework.App.BaseApp.Localisation.ToUpperInvariant)

                ' con le tabelle semplici strutturate così la LoadOption ha effetto
                Using daPericolo As New Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter

                    ' Without general load parameters the adapter keeps its own ClearBeforeFill
                    ' and load option, and neither the Master nor the Raccolte flag is set.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then

                        Dim cRaccolte As Object = command.LoadParameters(String.Empty).Configuration("Raccolte")
                        bFillMaster = (command.LoadParameters(String.Empty).Configuration("Master") IsNot Nothing)
                        cLocale = command.LoadParameters(String.Empty).Configuration("Locale")
                        ' Copying ClearBeforeFill and FillLoadOption lets the caller choose
                        ' whether rows already in the table are kept or merged.
                        ' GenerateShadowFromMaster relies on this by turning clearing off.
                        daPericolo.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        daPericolo.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                        ' An explicit Locale overrides the default, so "en" becomes "EN";
                        ' FillRaccolte also treats "*" as meaning all languages.
                        If cLocale IsNot Nothing Then cLingua = cLocale.ToString.ToUpperInvariant

                        bFillRaccolte = (cRaccolte IsNot Nothing)

                    End If

                    ' in base alla chiave inserisce i parametri ricavati dalla tabella
                    Select Case cmdhelper.KeyType

                        Case Jallavik.DataObjects.Library.Enums.enKeyType.Item

                            daPericolo.FillByPericoloGUID(myDataSet.norPericolo, cmdhelper.SingleRecord)

                        Case Jallavik.DataObjects.Library.Enums.enKeyType.ItemList

                            ' The ItemList key is one string of GUIDs joined by ";", and the
                            ' separator is passed to the adapter query unchanged.
                            daPericolo.FillByItemList(myDataSet.norPericolo, cmdhelper.MultipleRecords, ";")

                        Case Jallavik.DataObjects.Library.Enums.enKeyType.Parent, Jallavik.DataObjects.Library.Enums.enKeyType.ParentList

                        Case Else

                            ' The parent key comes from the command's Parent; a missing key
                            ' becomes an empty string and leads to the whole-table branch below.
                            Dim cParentID As String = If(cmdhelper.Parent.KeyValue Is Nothing, String.Empty, cmdhelper.Parent.KeyValue.ToString)

                            ' associa la chiave del/dei parent filtrati alla relazione e la aggiunge come parametro
                            If Not String.IsNullOrEmpty(cParentID) AndAlso cParentID <> Guid.Empty.ToString Then

                                ' A ".VR2" suffix marks the parent ID as a collection code. For
                                ' "X.VR2" with no Locale setting, every language is loaded; with
                                ' Locale "en", only "EN" rows are loaded.
                                If cParentID.EndsWith(".VR2") Then ' é una raccolta

                                    If cLocale Is Nothing Then
                                        daPericolo.FillByRaccolta(myDataSet.norPericolo, cParentID)
                                    Else
                                        daPericolo.FillByRaccoltaAndLocale(myDataSet.norPericolo, cParentID, cLingua)
                                    End If

                                ElseIf bFillMaster Then

                                    ' A parent that is not a collection code, with the Master flag
                                    ' set, uses the master query, always filtered by language.
                                    daPericolo.FillMasterByRaccoltaAndLocale(myDataSet.norPericolo, cParentID, cLingua)

                                Else

                                    ' Without the Master flag the locale query is still used, with
                                    ' the default language when no Locale was given.
                                    daPericolo.FillByRaccoltaAndLocale(myDataSet.norPericolo, cParentID, cLingua)

                                End If

                            ElseIf bFillMaster Then

                                ' Reached when the parent key is empty or equals the empty-GUID
                                ' string; the whole table is loaded, as master rows only when the
                                ' Master flag is set.
                                daPericolo.FillMaster(myDataSet.norPericolo)

                            Else

                                daPericolo.Fill(myDataSet.norPericolo)

                            End If

                    End Select

                End Using

                ' Runs after the norPericolo adapter is disposed and reuses the same command, so
                ' FillRaccolte reads the command's own KeyValue and load parameters.
                If bFillRaccolte Then

                    FillRaccolte(ds, command)

                End If

            End Using

        End If

        ' Runs whether or not BeforeFill allowed the load.
        Jallavik.DataObjects.Library.DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Saves the changed rows that match the command's key and reports the counts as text in
    ''' command.ReturnValue. For example, 3 matching rows with 2 saved and 1 matching deleted row
    ''' give "{TOTAL.norPericolo=3;UPDATE.norPericolo=2;TOTAL.norPericolo=1;DELETE.norPericolo=1;}".
    ''' Errors are not rethrown; they mark the command Aborted.
    ''' </summary>
    Public Function Update(ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Update

        If Jallavik.DataObjects.Library.DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            ' aggiunge la parte di query
            Using cmdhelper As New Jallavik.DataObjects.Library.DataObjectCommandHelper(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable)(command, AddressOf cmdhelper_Filter)

                Dim myDataSet As Macchine.Datasets.cemfuDataSet = TryCast(ds, Macchine.Datasets.cemfuDataSet)

                ' tiene traccia delle modifiche nelle tabelle
                Dim affectedRecords As Integer = 0
                ' The opening brace is written here and the closing one in Finally, so ReturnValue
                ' is always a braced string, even after an error.
                Dim sbReturn As New StringBuilder("{")

                Try

                    ' The rows come through cmdhelper_Filter, which applies the same key, locale
                    ' and Master rules used when reading.
                    Dim cLocalRows() As Macchine.Datasets.cemfuDataSet.norPericoloRow = cmdhelper.Filter(myDataSet.norPericolo)

                    If cLocalRows IsNot Nothing Then

                        ' No matching rows means nothing is saved and ReturnValue becomes "{}".
                        If cLocalRows.Length > 0 Then

                            ' TOTAL counts the rows matching the key, whether or not they changed;
                            ' the table name comes from the Table property.
                            sbReturn.AppendFormat("TOTAL.{0}={1};", Table, cLocalRows.Length)

                            If cLocalRows.Length = 1 Then

                                Dim singleRow As Macchine.Datasets.cemfuDataSet.norPericoloRow = cLocalRows(0)

                                ' An unchanged single row is skipped, so no adapter call and no
                                ' UPDATE entry are made.
                                If singleRow.RowState <> DataRowState.Unchanged Then

                                    Using da As New Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter
                                        affectedRecords = da.Update(singleRow)
                                    End Using

                                    sbReturn.AppendFormat("UPDATE.{0}={1};", Table, affectedRecords)

                                End If

                            Else

                                ' 23/08/2011 modificato l'update con un filtro su RowState per evitare spreco di risorse a SQL per record Unchanged
                                Dim updRows() As Macchine.Datasets.cemfuDataSet.norPericoloRow = _
                                    cmdhelper.Filter(myDataSet.norPericolo, (DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))

                                ' With several rows, only Added and ModifiedCurrent rows go to the
                                ' adapter; deleted rows are handled in the separate pass below.
                                If updRows IsNot Nothing Then

                                    If updRows.Length > 0 Then

                                        Using da As New Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter
                                            affectedRecords = da.Update(updRows)
                                        End Using

                                        sbReturn.AppendFormat("UPDATE.{0}={1};", Table, affectedRecords)

                                    End If

                                End If

                            End If

                            ' aggiorna eventuali cancellati
                            Dim delRows() As Macchine.Datasets.cemfuDataSet.norPericoloRow = cmdhelper.Filter(myDataSet.norPericolo, DataViewRowState.Deleted)

                            ' The delete pass runs after both the single-row and multi-row
                            ' branches, which is why a second TOTAL entry, counting deleted rows,
                            ' can appear.
                            If delRows IsNot Nothing Then

                                If delRows.Length > 0 Then

                                    sbReturn.AppendFormat("TOTAL.{0}={1};", Table, delRows.Length)

                                    Using da As New Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter
                                        ' Passing rows in the Deleted state to the adapter's
                                        ' Update makes it issue deletes for them.
                                        affectedRecords = da.Update(delRows)
                                    End Using

                                    sbReturn.AppendFormat("DELETE.{0}={1};", Table, affectedRecords)

                                End If

                            End If

                        End If

                    End If

                Catch ex As DBConcurrencyException

                    ' A concurrency failure is reported the same way as any other: "!" plus the
                    ' message are added to the text, then the exception is kept and the command is
                    ' aborted.
                    sbReturn.Append("!")
                    sbReturn.Append(ex.Message)

                    command.LastException = ex
                    command.CommandState = Jallavik.DataObjects.Library.Enums.enDataObjectCommandState.Aborted

                Catch ex As Exception

                    sbReturn.Append("!")
                    sbReturn.Append(ex.Message)

                    command.LastException = ex
                    command.CommandState = Jallavik.DataObjects.Library.Enums.enDataObjectCommandState.Aborted

                Finally

                    ' For example, a failure after the first count gives
                    ' "{TOTAL.norPericolo=1;!message}".
                    sbReturn.Append("}")
                    command.ReturnValue = sbReturn.ToString

                End Try

            End Using

        End If

        ' Always runs, as AfterFill does in Fill.
        Jallavik.DataObjects.Library.DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Runs a named command against ds. When the helper reports a clone whose first child table is
    ''' this one, the matching rows are stored in the load parameters first. The command name is
    ''' then matched case-insensitively; unknown names do nothing apart from the Before and After
    ''' calls.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

        If Jallavik.DataObjects.Library.DataObjectHelper.BeforeExecute(Me, ds, command) Then

            ' aggiunge la parte di query
            Using cmdhelper As New Jallavik.DataObjects.Library.DataObjectCommandHelper(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable)(command, AddressOf cmdhelper_Filter)

                Dim myDataSet As Macchine.Datasets.cemfuDataSet = TryCast(ds, Macchine.Datasets.cemfuDataSet)

                ' For a clone aimed at this table, the matching rows are stored under the key
                ' "name.table". For command name "Copy" the key is "Copy.norPericolo". This
                ' requires load parameters registered under the table name.
                If cmdhelper.IsClone Then

                    ' abdicazione su una macro
                    If command.ChildTables.Count > 0 AndAlso command.ChildTables(0) = Me.Table Then

                        Dim lisLocalRows() As Macchine.Datasets.cemfuDataSet.norPericoloRow = cmdhelper.Filter(myDataSet.norPericolo)

                        If lisLocalRows IsNot Nothing AndAlso lisLocalRows.Length > 0 Then

                            command.LoadParameters(Me.Table).Configuration(String.Format("{0}.{1}", command.Name, Me.Table)) = lisLocalRows

                        End If

                    End If

                End If

                ' Lower-casing the name means "FillIndex" and "fillindex" both match.
                Select Case command.Name.ToLowerInvariant

                    Case "fillraccolte"

                        FillRaccolte(ds, command)

                    Case "generateshadowfrommaster"

                        GenerateShadowFromMaster(ds, command)

                    Case "removeunusedshadow"

                        RemoveUnUsedShadow(ds, command)

                    Case "fillindex"

                        ' FillIndex also reads ReturnValue as an existing index to extend, so a
                        ' command passed through several data objects collects one shared index.
                        command.ReturnValue = FillIndex(ds, command)

                    Case Else

                        ' il comando non viene eseguito

                End Select

            End Using

        End If

        Jallavik.DataObjects.Library.DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds

    End Function

    Public ReadOnly Property Companions As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
        Get
            ' Initial capacity 10; the list is created once and the same instance is returned
            ' after that.
            If lisCompanions Is Nothing Then lisCompanions = New Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion)(10)
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As Jallavik.DataObjects.Library.DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Names the table in Update's report and in Execute's clone check. Setting it to empty
    ''' restores "norPericolo" on the next read.
    ''' </summary>
    Public Property Table As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "norPericolo"
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Filter callback of the command helper. It builds a DataTable.Select expression for the key
    ''' type and assigns the matching rows to e.Rows. Locale and Master are read from the load
    ''' parameters of the command that owns the helper (sender.Parent), as Fill does, so in-memory
    ''' selection follows the same rules as loading from the database.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As Jallavik.DataObjects.Library.DataObjectCommandHelper(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable),
                                 e As Jallavik.DataObjects.Library.Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable))

        Dim sbFilter As New StringBuilder(1024)
        ' Same language rule as in Fill: application localisation upper-cased, or "IT", overridden
        ' by a Locale load parameter.
        Dim cLingua As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "IT", Framework.App.BaseApp.Localisation.ToUpperInvariant)
        Dim bMaster As Boolean = False
        Dim cLocale As Object = Nothing

        If sender.Parent.LoadParameters(String.Empty) IsNot Nothing Then

            cLocale = sender.Parent.LoadParameters(String.Empty).Configuration("Locale")
            bMaster = (sender.Parent.LoadParameters(String.Empty).Configuration("Master") IsNot Nothing)

            If cLocale IsNot Nothing Then cLingua = cLocale.ToString.ToUpperInvariant

        End If

        ' in base alla chiave inserisce i parametri ricavati dalla tabella
        Select Case sender.KeyType

            Case Jallavik.DataObjects.Library.Enums.enKeyType.Item

                sbFilter.AppendFormat(" GUID = '{0}' ", sender.SingleRecord.ToString)
                If bMaster Then sbFilter.Append(" AND Stato <> 'SHA' ")

            Case Jallavik.DataObjects.Library.Enums.enKeyType.Parent

                ' For Parent keys, SingleRecord is a master GUID, so the rows selected are those
                ' linked to that master through GUIDP_norPericoloMaster.
                sbFilter.AppendFormat(" GUIDP_norPericoloMaster = '{0}' ", sender.SingleRecord.ToString)

            Case Jallavik.DataObjects.Library.Enums.enKeyType.ItemList

                ' Tests whether each row's GUID, as text, appears inside the ";"-joined list. For
                ' "a;b", a row whose GUID is b matches because 'a;b' LIKE '%b%'.
                sbFilter.AppendFormat(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case Jallavik.DataObjects.Library.Enums.enKeyType.ParentList

                sbFilter.AppendFormat(" '{0}' LIKE '%' + CONVERT(GUIDP_norPericoloMaster,'System.String') + '%' ", sender.MultipleRecords)

            Case Else

                ' Same parent rule as in Fill; an empty key or the empty-GUID string falls to the
                ' GUID IS NOT NULL branch.
                Dim cParentID As String = If(sender.Parent.KeyValue Is Nothing, String.Empty, sender.Parent.KeyValue.ToString)

                ' associa la chiave del/dei parent filtrati alla relazione e la aggiunge come parametro
                If Not String.IsNullOrEmpty(cParentID) AndAlso cParentID <> Guid.Empty.ToString Then

                    If cParentID.EndsWith(".VR2") Then ' é una raccolta

                        If cLocale Is Nothing Then
                            ' Without a Locale parameter a collection matches every language; with
                            ' one, only rows whose Localizzazione equals cLingua match.
                            sbFilter.AppendFormat(" GruppoTematico = '{0}' ", cParentID)
                        Else
                            sbFilter.AppendFormat(" GruppoTematico = '{0}' AND Localizzazione = '{1}' ", cParentID, cLingua)
                        End If

                    Else

                        ' per le tabelle semplici, specifica la lingua in quanto i "fratelli" sono separati per lingua
                        sbFilter.AppendFormat(" GruppoTematico = '{0}' AND Localizzazione = '{1}' ", cParentID, cLingua)

                    End If

                Else

                    ' Matches every row that has a GUID, the in-memory counterpart of loading the
                    ' whole table.
                    sbFilter.Append(" GUID IS NOT NULL ")

                End If

        End Select

        ' The Master flag excludes shadow rows, those in state 'SHA', and the condition is
        ' appended after whichever key condition was chosen.
        If bMaster Then sbFilter.Append(" AND (Stato <> 'SHA') ")

        ' For Both, the two-argument Select is used, which returns the table's current rows. Any
        ' other state, such as the Deleted request made by Update, is passed to Select explicitly.
        If e.State = Jallavik.DataObjects.Library.Enums.enDataObjectState.Both Then

            e.Rows = CType(e.Table.Select(sbFilter.ToString, e.Order), cemfuDataSet.norPericoloRow())

        Else

            e.Rows = CType(e.Table.Select(sbFilter.ToString, e.Order, e.State), cemfuDataSet.norPericoloRow())

        End If

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads norPericoloGruppoView according to command.KeyValue. A Guid, or text that parses as
    ''' one, loads the collections of that pericolo. Other text without ";" is taken as a collection
    ''' code. With no key, all collections are loaded. Text containing ";" leaves cParentID set, so
    ''' neither load branch below runs. Returns ds, or Nothing after logging any exception.
    ''' </summary>
    Public Function FillRaccolte(ByRef ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet

        Try

            Dim myDataset As Macchine.Datasets.cemfuDataSet = TryCast(ds, Macchine.Datasets.cemfuDataSet)

            ' se viene passato il G_ o la raccolta cerca solo per quella
            Dim cParentID As String = String.Empty
            Dim cCodRaccolta As String = String.Empty
            Dim cGUIDPericolo As Guid = Guid.Empty

            If command.KeyValue IsNot Nothing Then

                If TypeOf command.KeyValue Is Guid Then

                    cGUIDPericolo = CType(command.KeyValue, Guid)

                Else

                    cParentID = command.KeyValue.ToString

                    ' An empty string, or one with ";", skips parsing and keeps cParentID as it
                    ' is.
                    If Not String.IsNullOrEmpty(cParentID) AndAlso Not cParentID.Contains(";") Then

                        If Not Guid.TryParse(cParentID, cGUIDPericolo) Then

                            cCodRaccolta = command.KeyValue.ToString
                            ' Clearing cParentID sends the text down the collection-code branch;
                            ' the parsed case below clears it so the GUID branch is taken instead.
                            cParentID = String.Empty

                        Else

                            cParentID = String.Empty

                        End If

                    End If

                End If

            End If

            ' con le tabelle semplici strutturate così la LoadOption ha effetto
            Using daRaccolte As New Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloGruppoViewTableAdapter

                ' A Locale of "*" asks for every language. For code "X", "*" uses FillByRaccolta,
                ' while "en" uses FillByRaccoltaAndLocale with "EN".
                Dim cLingua As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "IT", Framework.App.BaseApp.Localisation.ToUpperInvariant)

                If command.LoadParameters(String.Empty) IsNot Nothing Then

                    Dim cLocale As Object = command.LoadParameters(String.Empty).Configuration("Locale")
                    daRaccolte.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    daRaccolte.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                    If cLocale IsNot Nothing Then cLingua = cLocale.ToString.ToUpperInvariant

                End If

                If Not String.IsNullOrEmpty(cCodRaccolta) Then

                    ' in base alla chiave inserisce i parametri ricavati dalla tabella
                    If cLingua = "*" Then

                        daRaccolte.FillByRaccolta(myDataset.norPericoloGruppoView, cCodRaccolta)

                    Else

                        daRaccolte.FillByRaccoltaAndLocale(myDataset.norPericoloGruppoView, cCodRaccolta, cLingua)

                    End If

                ElseIf String.IsNullOrEmpty(cParentID) Then

                    If cGUIDPericolo = Guid.Empty Then

                        If cLingua = "*" Then

                            daRaccolte.Fill(myDataset.norPericoloGruppoView)

                        Else

                            daRaccolte.FillByLocale(myDataset.norPericoloGruppoView, cLingua)

                        End If

                    Else

                        ' A pericolo GUID loads its collections regardless of the language
                        ' setting.
                        daRaccolte.FillByGUIDPericolo(myDataset.norPericoloGruppoView, cGUIDPericolo)

                    End If

                End If

            End Using

            Return ds

        Catch ex As Exception

            ' Errors are logged and Nothing is returned; Fill ignores this return value.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Takes a master norPericolo row from command.KeyValue and puts a matching shadow row into
    ''' command.ReturnValue. A shadow is in state 'SHA', has no GruppoTematico, is unlinked or
    ''' linked to this master, and has the same Tipo, Titolo, Localizzazione and CI. The search
    ''' covers the dataset first, then the database (loading a hit through Fill), and otherwise
    ''' creates a new Added row. A master already in state 'SHA' is returned as its own shadow.
    ''' </summary>
    Public Function GenerateShadowFromMaster(ByRef ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet

        Try

            Dim myDataset As Macchine.Datasets.cemfuDataSet = TryCast(ds, Macchine.Datasets.cemfuDataSet)
            ' KeyValue must hold a norPericoloRow; another type makes CType throw, and the outer
            ' handler then returns Nothing.
            Dim masterChange As Macchine.Datasets.cemfuDataSet.norPericoloRow = CType(command.KeyValue, Macchine.Datasets.cemfuDataSet.norPericoloRow)
            Dim shadowChange As Macchine.Datasets.cemfuDataSet.norPericoloRow = Nothing
            ' A null Stato counts as "CRE", so only rows explicitly in 'SHA' are returned
            ' unchanged.
            Dim sStato As String = If(masterChange.IsStatoNull, "CRE", masterChange.Stato)

            If masterChange IsNot Nothing AndAlso sStato <> "SHA" Then

                ' Accepts both free shadows and shadows already linked to this master, so an
                ' existing unlinked shadow can be reused.
                Dim sbFilter As StringBuilder = New StringBuilder(String.Format(" ( Stato = 'SHA' AND GruppoTematico IS Null AND (GUIDP_norPericoloMaster IS Null OR GUIDP_norPericoloMaster = '{0}')) ", masterChange.GUID.ToString))
                ' For each field, a null value adds IS Null and any other value adds an
                ' @-placeholder with an SqlParameter. The same text then serves the database
                ' query, and after substitution, DataTable.Select.
                Dim arrFields As String() = {"Tipo", "Titolo", "Localizzazione", "CI"}
                Dim lisParams As New List(Of SqlClient.SqlParameter)(5)

                For Each sFld As String In arrFields

                    If masterChange.IsNull(sFld) Then

                        sbFilter.AppendFormat(" AND {0} IS Null ", sFld)

                    Else

                        ' For example, Tipo "CAP" adds the parameter @Tipo and the text " AND Tipo
                        ' = @Tipo ".
                        Dim param As New SqlClient.SqlParameter("@" & sFld, masterChange(sFld))
                        sbFilter.AppendFormat(" AND {0} = @{1} ", sFld, sFld)
                        lisParams.Add(param)

                    End If

                Next

                ' The in-memory search is skipped for an empty table and the database search
                ' follows.
                If myDataset.norPericolo.Rows.Count > 0 Then

                    Try

                        ' DataTable.Select cannot take parameters, so each placeholder is replaced
                        ' by a quoted literal with single quotes doubled. Titolo "l'area" becomes
                        ' 'l''area'.
                        Dim vwFilter As String = sbFilter.ToString

                        If lisParams.Count > 0 Then

                            For Each p As SqlClient.SqlParameter In lisParams

                                p.ParameterName.Replace("@", String.Empty)
                                Dim vwValue As String = p.Value.ToString

                                If vwValue.Contains("'") Then vwValue = vwValue.Replace("'", "''")

                                vwFilter = vwFilter.Replace(p.ParameterName, "'" & vwValue & "'")

                            Next

                        End If

                        ' If several shadows match, the first row returned by Select is used.
                        Dim candidates() As Macchine.Datasets.cemfuDataSet.norPericoloRow = DirectCast(myDataset.norPericolo.Select(vwFilter), Macchine.Datasets.cemfuDataSet.norPericoloRow())

                        If candidates IsNot Nothing AndAlso candidates.Length > 0 Then

                            shadowChange = candidates(0)

                        End If

                    Catch ex As Exception

                        ' A bad filter is only logged, so the database search below still runs.
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                    End Try

                End If

                If shadowChange Is Nothing Then

                    ' proviamo a vedere se esiste eliminando il vincolo UGUAGLIANZA CON IL MASTER
                    Try

                        ' Same filter with real parameters; ExecuteScalar returns the GUID of the
                        ' first row, or Nothing when no row matches.
                        Dim vwSQL As String = " SELECT GUID FROM norPericolo WHERE " & sbFilter.ToString
                        ' The connection comes from the application's connection manager under
                        ' this method's name.
                        Dim vwConn As String = Framework.App.BaseApp.Current.ConnectionMan.MyConnection("doPericolo.GenerateShadowFromMaster").ToString
                        Dim foundID As Guid = Guid.Empty

                        ' per prima cosa lo devo cercare a DB
                        Using cn As New SqlClient.SqlConnection(vwConn)

                            cn.Open()

                            Using cmd As New SqlClient.SqlCommand(vwSQL, cn)

                                If lisParams.Count > 0 Then

                                    cmd.Parameters.AddRange(lisParams.ToArray)

                                End If

                                Dim vwID As Object = cmd.ExecuteScalar

                                If vwID IsNot Nothing Then

                                    foundID = New Guid(vwID.ToString)

                                End If

                            End Using

                            If cn.State = ConnectionState.Open Then cn.Close()

                        End Using

                        ' A found GUID is loaded into ds through a copy of the command, so the
                        ' shadow joins the same table as the master.
                        If foundID <> Guid.Empty Then

                            ' esiste lo scarico nel dataset (se c'è lo riporterà tutto filtrato sul master etc)
                            Dim newCmd As Jallavik.DataObjects.Library.DataObjectCommand = command.GetCopy(".FillShadowPericolo", String.Empty, foundID)
                            ' Turning clearing off keeps the master row and any pending changes in
                            ' norPericolo while the shadow is loaded; Fill copies this flag to the
                            ' adapter.
                            newCmd.LoadParameters(String.Empty).ClearBeforeFill = False
                            Me.Fill(ds, newCmd)

                            ' FindByGUID gives Nothing when the load did not bring the row, and a
                            ' new shadow is then created below.
                            shadowChange = myDataset.norPericolo.FindByGUID(foundID)

                        End If

                    Catch ex As Exception

                        ' SE PER QUALCHE RAGIONE NON LO TROVIAMO DEVIAMO CREARLO
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                    End Try

                End If

                If shadowChange Is Nothing Then

                    ' SE PER QUALCHE RAGIONE NON LO TROVIAMO DEVIAMO CREARLO
                    Using da As New Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter

                        ' New GUIDs are drawn until CountDuplicates reports zero for the
                        ' candidate.
                        Dim newKey As Guid = Guid.NewGuid
                        Dim nDuplicates As Integer = 0

                        ' garantisce l'unicita
                        Do

                            nDuplicates = CInt(da.CountDuplicates(newKey))
                            If nDuplicates <> 0 Then newKey = Guid.NewGuid

                        Loop While nDuplicates <> 0

                        ' Nullable master columns are copied through Is...Null and Set...Null
                        ' pairs, because reading a null column through a typed dataset property
                        ' throws.
                        shadowChange = myDataset.norPericolo.NewnorPericoloRow

                        shadowChange.GUID = newKey

                        If Not masterChange.IsCINull Then shadowChange.CI = masterChange.CI Else shadowChange.SetCINull()
                        If Not masterChange.IsDSNull Then shadowChange.DS = masterChange.DS Else shadowChange.SetDSNull()
                        If Not masterChange.IsflCIPersonalizzatoNull Then shadowChange.flCIPersonalizzato = masterChange.flCIPersonalizzato Else shadowChange.SetflCIPersonalizzatoNull()

                        ' Left null so the row meets the "GruppoTematico IS Null" condition the
                        ' search above uses.
                        shadowChange.SetGruppoTematicoNull()

                        If Not masterChange.IsGUIDP_SocietaNull Then shadowChange.GUIDP_Societa = masterChange.GUIDP_Societa Else shadowChange.SetGUIDP_SocietaNull()
                        If Not masterChange.IsLocalizzazioneNull Then shadowChange.Localizzazione = masterChange.Localizzazione Else shadowChange.SetLocalizzazioneNull()
                        If Not masterChange.IsNodoDXNull Then shadowChange.NodoDX = masterChange.NodoDX Else shadowChange.SetNodoDXNull()
                        If Not masterChange.IsNodoSXNull Then shadowChange.NodoSX = masterChange.NodoSX Else shadowChange.SetNodoSXNull()
                        If Not masterChange.IsNormeRiferimentoNull Then shadowChange.NormeRiferimento = masterChange.NormeRiferimento Else shadowChange.SetNormeRiferimentoNull()

                        shadowChange.NumerazioneInterna = masterChange.NumerazioneInterna
                        shadowChange.NumerazioneInternaCopia = masterChange.NumerazioneInternaCopia

                        If Not masterChange.IsSchedaNull Then shadowChange.Scheda = masterChange.Scheda Else shadowChange.SetSchedaNull()
                        If Not masterChange.IsSeparatoreNull Then shadowChange.Separatore = masterChange.Separatore Else shadowChange.SetSeparatoreNull()

                        ' A new shadow is always in state 'SHA' with SYS False; a master without
                        ' Tipo gives the shadow Tipo "CAP".
                        shadowChange.Stato = "SHA"
                        shadowChange.SYS = False
                        If Not masterChange.IsTipoNull Then shadowChange.Tipo = masterChange.Tipo Else shadowChange.Tipo = "CAP"
                        If Not masterChange.IsTipoNumerazioneNull Then shadowChange.TipoNumerazione = masterChange.TipoNumerazione Else shadowChange.SetTipoNumerazioneNull()
                        If Not masterChange.IsTitoloNull Then shadowChange.Titolo = masterChange.Titolo Else shadowChange.SetTitoloNull()
                        ' Linking to the master lets the lookup filter and the Parent keys
                        ' find this shadow again.
                        shadowChange.GUIDP_norPericoloMaster = masterChange.GUID

                        ' The row is only added to the table as Added; it reaches the database
                        ' through a later Update.
                        myDataset.norPericolo.AddnorPericoloRow(shadowChange)

                    End Using

                End If

            Else

                ' A master already in state 'SHA' is its own shadow.
                shadowChange = masterChange

            End If

            ' The shadow goes back through ReturnValue, while the method's return value stays ds.
            command.ReturnValue = shadowChange

            Return ds

        Catch ex As Exception

            ' On failure ReturnValue is cleared, the error is logged and Nothing is returned.
            command.ReturnValue = Nothing
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Deletes the shadow row passed in command.KeyValue when it is in state 'SHA', has no
    ''' relVRPericolo child rows in the dataset and has not yet been saved (RowState Added). Saved
    ''' shadows are left as they are. Returns ds, or Nothing after logging an error.
    ''' </summary>
    Public Function RemoveUnUsedShadow(ByRef ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As DataSet

        Try

            Dim shadowChange As Macchine.Datasets.cemfuDataSet.norPericoloRow = CType(command.KeyValue, Macchine.Datasets.cemfuDataSet.norPericoloRow)
            Dim relRows() As Macchine.Datasets.cemfuDataSet.relVRPericoloRow = Nothing
            Dim sStato As String = String.Empty

            ' Deleted or detached rows cannot be read for children or Stato, so relRows stays
            ' Nothing and nothing is done.
            If shadowChange IsNot Nothing AndAlso shadowChange.RowState <> DataRowState.Deleted AndAlso shadowChange.RowState <> DataRowState.Detached Then
                relRows = shadowChange.GetrelVRPericoloRows
                sStato = If(shadowChange.IsStatoNull, "CRE", shadowChange.Stato)
            End If

            ' Only shadows with no relVRPericolo child rows in the dataset are candidates.
            ' They must also not already be deleted or removed (relRows stays Nothing then).
            If relRows IsNot Nothing AndAlso relRows.Length = 0 AndAlso sStato = "SHA" Then

                'Se lo SHADOW ha nessuna VR collegata e non ha già superato gli stati di rimozione
                'Lo elimina subito
                If shadowChange.RowState = DataRowState.Added Then

                    ' Deleting an Added row removes it from the table outright, so no delete is
                    ' ever sent to the database for it.
                    shadowChange.Delete()

                End If

            End If

            Return ds

        Catch ex As Exception

            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Queries the GUID, NodoSX and NodoDX of the rows matching the command's key straight from the
    ''' database, adds them to an index dataset and queues delete statements for them. The WHERE
    ''' clause mirrors cmdhelper_Filter's rules in SQL. An index already held in command.ReturnValue
    ''' is extended instead of replaced.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, command As Jallavik.DataObjects.Library.DataObjectCommand) As clIndexDataset

        Dim dtIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)

        If dtIndex Is Nothing Then dtIndex = New clIndexDataset

        ' The helper is used only for its key type and record values; its filter callback is not
        ' called here.
        Using cmdhelper As New Jallavik.DataObjects.Library.DataObjectCommandHelper(Of cemfuDataSet.norPericoloRow, cemfuDataSet.norPericoloDataTable)(command, AddressOf cmdhelper_Filter)

            ' DEVE INDIVIDUARE OGNI CASO POSSIBILE USANDO LE CHIAVI OPPORTUNE

            Dim sbSQL As New StringBuilder("SELECT GUID, NodoSX, NodoDX")
            Dim sbFilter As New StringBuilder(" FROM norPericolo")
            Dim lisParams As New List(Of SqlClient.SqlParameter)(2)
            ' Every branch below sets this, so the delete statements are queued whenever at least
            ' one row is found.
            Dim bDeleteAll As Boolean = False
            Dim cLingua As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "IT", Framework.App.BaseApp.Localisation.ToUpperInvariant)
            Dim bMaster As Boolean = False
            Dim cLocale As Object = Nothing
            ' Set for list keys and the parent branch, not for Item or Parent; it adds ORDER BY
            ' NodoSX.
            Dim bNumeric As Boolean = False

            If command.LoadParameters(String.Empty) IsNot Nothing Then

                cLocale = command.LoadParameters(String.Empty).Configuration("Locale")
                bMaster = (command.LoadParameters(String.Empty).Configuration("Master") IsNot Nothing)

                If cLocale IsNot Nothing Then cLingua = cLocale.ToString.ToUpperInvariant

            End If

            ' in base alla chiave inserisce i parametri ricavati dalla tabella
            Select Case cmdhelper.KeyType

                Case Jallavik.DataObjects.Library.Enums.enKeyType.Item

                    sbFilter.AppendFormat(" WHERE GUID = '{0}' ", cmdhelper.SingleRecord.ToString)
                    bDeleteAll = True

                Case Jallavik.DataObjects.Library.Enums.enKeyType.Parent

                    sbFilter.AppendFormat(" WHERE GUIDP_norPericoloMaster = '{0}' ", cmdhelper.SingleRecord.ToString)
                    bDeleteAll = True

                Case Jallavik.DataObjects.Library.Enums.enKeyType.ItemList

                    ' The ";"-joined list goes in as the @Records parameter, and dbo.F_Split turns
                    ' it into values cast to uniqueidentifier.
                    sbFilter.AppendFormat(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Records, '{0}') ) ", ";")
                    lisParams.Add(New SqlClient.SqlParameter("@Records", String.Format("{0}", cmdhelper.MultipleRecords)))
                    bDeleteAll = True
                    bNumeric = True

                Case Jallavik.DataObjects.Library.Enums.enKeyType.ParentList

                    sbFilter.AppendFormat(" WHERE GUIDP_norPericoloMaster IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Records, '{0}') ) ", ";")
                    lisParams.Add(New SqlClient.SqlParameter("@Records", String.Format("{0}", cmdhelper.MultipleRecords)))
                    bDeleteAll = True
                    bNumeric = True

                Case Else

                    Dim cParentID As String = If(cmdhelper.Parent.KeyValue Is Nothing, String.Empty, cmdhelper.Parent.KeyValue.ToString)

                    ' associa la chiave del/dei parent filtrati alla relazione e la aggiunge come parametro
                    If Not String.IsNullOrEmpty(cParentID) AndAlso cParentID <> Guid.Empty.ToString Then

                        If cParentID.EndsWith(".VR2") Then ' é una raccolta

                            If cLocale Is Nothing Then
                                ' Without Locale a collection matches all languages, as in
                                ' cmdhelper_Filter; the parent ID and language are sent as
                                ' parameters.
                                sbFilter.Append(" WHERE GruppoTematico = @ParentID ")
                                lisParams.Add(New SqlClient.SqlParameter("@ParentID", cParentID))
                                bDeleteAll = True

                            Else
                                sbFilter.Append(" WHERE GruppoTematico = @ParentID AND Localizzazione = @Lingua ")
                                lisParams.Add(New SqlClient.SqlParameter("@ParentID", cParentID))
                                lisParams.Add(New SqlClient.SqlParameter("@Lingua", cLingua))
                                bDeleteAll = True
                            End If

                        Else

                            ' per le tabelle semplici, specifica la lingua in quanto i "fratelli" sono separati per lingua
                            sbFilter.Append(" WHERE GruppoTematico = @ParentID AND Localizzazione = @Lingua ")
                            lisParams.Add(New SqlClient.SqlParameter("@ParentID", cParentID))
                            lisParams.Add(New SqlClient.SqlParameter("@Lingua", cLingua))
                            bDeleteAll = True

                        End If

                    Else

                        ' An empty parent key selects every row with a GUID.
                        sbFilter.Append(" WHERE GUID IS NOT NULL ")
                        bDeleteAll = True

                    End If

                    bNumeric = True

            End Select

            If sbFilter IsNot Nothing Then

                ' With the Master flag, shadow rows are left out of the index and so out of the
                ' delete statements.
                If bMaster Then sbFilter.Append(" AND (Stato <> 'SHA') ")

                sbSQL.Append(sbFilter.ToString)

            End If

            If bNumeric Then sbSQL.Append(" ORDER BY NodoSX ")

            ' Reports progress 0 before the query and 1 after it, with the same label both times.
            Framework.App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, Framework.App.BaseApp.GetString("pericoli")), 0)

            ' Esegue la query in Embedded SQL perche' a livello di motore  il piu' veloce
            Dim sbGUIDs As StringBuilder = Nothing

            Using cn As New SqlClient.SqlConnection(Framework.App.BaseApp.Current.ConnectionMan.MyConnection("doPericolo.FillIndex").ConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(sbSQL.ToString, cn)

                    If lisParams.Count > 0 Then cmd.Parameters.AddRange(lisParams.ToArray)

                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

                    Do While dr.Read

                        Dim vwGUID As Object = dr("GUID")
                        ' Each row adds its GUID twice, then NodoSX and NodoDX as integers, then
                        ' the FindReplaceGUID result twice, then the column and table names.
                        Dim cGUID As Guid = If(vwGUID Is Nothing, Guid.Empty, CType(vwGUID, Guid))
                        Dim cRepl As Guid = dtIndex.FindReplaceGUID(cGUID)

                        dtIndex.AddIndexRow(cGUID,
                                            cGUID,
                                            CInt(dr("NodoSX")),
                                            CInt(dr("NodoDX")),
                                            cRepl,
                                            cRepl,
                                            "GUID",
                                            "norPericolo")

                        ' legge l'ID per la valutazione
                        If sbGUIDs Is Nothing Then
                            sbGUIDs = New StringBuilder(1024)
                        Else
                            sbGUIDs.Append(";")
                        End If

                        sbGUIDs.Append(cGUID.ToString)

                    Loop

                    dr.Close()

                End Using

                cn.Close()

            End Using

            Framework.App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, Framework.App.BaseApp.GetString("pericoli")), 1)

            ' se ha trovato qualcosa lancia gli altri comandi
            If sbGUIDs IsNot Nothing Then

                Dim cGUIDs As String = sbGUIDs.ToString
                ' The list is stored in the index under the table name; nothing is stored when no
                ' row was found.
                dtIndex("norPericolo") = cGUIDs

                If bDeleteAll Then

                    ' The GUID list is written into the statement text and split by dbo.F_Split.
                    ' Two further deletes follow: relRTFAllegato rows by GUIDP_RTFField and
                    ' Statistiche rows by GUID, each with its own integer argument and
                    ' description.
                    dtIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "norPericolo", "GUID", cGUIDs, ";"), Framework.App.BaseApp.GetString("pericoli"))
                    dtIndex.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", cGUIDs, ";"), String.Format(Constants.RELSFORATTACH_MASK, Framework.App.BaseApp.GetString("pericoli")))
                    dtIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", cGUIDs, ";"), String.Format(Constants.STATSFOR_MASK, Framework.App.BaseApp.GetString("pericoli")))

                End If

            End If

        End Using

        ' Execute stores this index in command.ReturnValue.
        Return dtIndex

    End Function

#End Region

End Class
