' Loads, saves and maintains norCartello rows in a typed cemfuDataSet, along with the related
' fraBLOB and norCartelloGruppoView rows. Fill reads the command's KeyValue, which may be a boxed
' Guid, a Guid string, a semicolon-separated list or any other text. It then picks one
' table-adapter query for norCartello, and can chain FillRaccolte and a matching fraBLOB query.
' Update writes fraBLOB and norCartello changes in a fixed order. Execute routes named commands to
' FillRaccolte, GenerateShadowFromMaster or RemoveUnUsedShadow, which take a norCartelloRow as
' KeyValue and combine in-memory DataTable.Select searches with direct SqlCommand counts. Each
' interface method is bracketed by the matching DataObjectHelper Before/After pair.
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports System.Data.SqlClient
Imports System.Text
Imports Jallavik.DataObjects

<DataObject("cemfu.sqlclient", "norCartello")>
Partial Public Class doCartello
    Implements Library.Interfaces.IDataObject(Of DataSet)

#Region " Member Variables "
    ''' <summary>
    ''' Backing list for Companions, created on first read.
    ''' </summary>
    Private lisCompanions As List(Of Library.Interfaces.IDataObjectCompanion)
    ''' <summary>
    ''' Set from outside through FactoryParent; GenerateShadowFromMaster calls Create("fraBLOB") on
    ''' it, so it must be assigned before that path runs with fraBLOB requested.
    ''' </summary>
    Private cFactoryParent As Library.DataObjectFactory = Nothing
    ''' <summary>
    ''' Backing value for Table; the getter replaces a null or empty value with "norCartello".
    ''' </summary>
    Private sDataObjectTable As String
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Loads norCartello with one query chosen by the shape of command.KeyValue, then optionally
    ''' loads raccolte and the fraBLOB rows for the cartelli just loaded. The fraBLOB step reads the
    ''' norCartello rows already in the table, so its order after the main fill matters.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Fill

        ' The caller must pass a cemfuDataSet; otherwise myDataSet is Nothing and the first
        ' typed-table access inside the Using block throws.
        Dim myDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' The loading only runs when BeforeFill agrees, but AfterFill below runs in every case.
        If DataObjectHelper.BeforeFill(Me, myDataSet, command) Then
            Dim bFilterByRaccolta As Boolean = False

            Dim sCartelliList As String = String.Empty
            Dim sRaccolta As String = String.Empty
            Dim oKeyGuid As Guid = Guid.Empty

            ' Default locale is the application localisation in upper case, or "IT" when none is
            ' set; the load parameters can override it further down.
            Dim sLocale As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)


            ' Classifies the key. A boxed Guid goes to oKeyGuid. A string without ";" that parses
            ' as a Guid also goes to oKeyGuid. Any other text without ";" becomes sRaccolta. A
            ' string containing ";" stays in sCartelliList. Example: "a;b" is a list, "Primo" is a
            ' raccolta name, and an empty string leaves all three empty, which later loads every
            ' row.
            If Not command.KeyValue Is Nothing Then
                If TypeOf (command.KeyValue) Is Guid Then
                    ' The boxed Guid is unboxed directly here, so sCartelliList and sRaccolta stay
                    ' empty on this branch.
                    oKeyGuid = command.KeyValue
                Else
                    sCartelliList = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(sCartelliList) AndAlso Not sCartelliList.Contains(";") Then
                        If Not Guid.TryParse(sCartelliList, oKeyGuid) Then
                            sRaccolta = command.KeyValue.ToString()
                            sCartelliList = String.Empty
                        Else
                            sCartelliList = String.Empty
                        End If
                    End If
                End If
            End If

            Using oTA As New norCartelloTableAdapter
                ' The parameters keyed by String.Empty belong to the main table. They carry
                ' ClearBeforeFill, FillLoadOption and optional Configuration entries "Locale" and
                ' "Raccolte".
                If Not command.LoadParameters(String.Empty) Is Nothing Then
                    Dim oLocale As Object = command.LoadParameters(String.Empty).Configuration("Locale")
                    Dim oRaccolta As Object = command.LoadParameters(String.Empty).Configuration("Raccolte")

                    oTA.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    oTA.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                    If Not oLocale Is Nothing Then
                        sLocale = oLocale.ToString.ToUpperInvariant
                    End If

                    ' Only the presence of a "Raccolte" entry is tested; any non-Nothing value,
                    ' even False, turns on the FillRaccolte call.
                    bFilterByRaccolta = Not oRaccolta Is Nothing
                End If
                ' Precedence is a raccolta name first, then the semicolon list, then no key (full
                ' Fill), and finally the single Guid.
                If Not String.IsNullOrEmpty(sRaccolta) Then
                    oTA.FillByRaccoltaAndLocale(myDataSet.norCartello, sRaccolta, sLocale)
                ElseIf Not String.IsNullOrEmpty(sCartelliList) Then
                    oTA.FillByItemList(myDataSet.norCartello, sCartelliList, ";")
                ElseIf oKeyGuid = Guid.Empty Then
                    oTA.Fill(myDataSet.norCartello)
                Else
                    oTA.FillByCartelloGUID(myDataSet.norCartello, oKeyGuid)
                End If
            End Using

            ' FillRaccolte parses KeyValue and the locale parameters again on its own, so it sees
            ' the same key classification as this method.
            If bFilterByRaccolta Then
                FillRaccolte(ds, command)
            End If

            ' fraBLOB rows are loaded only when the command names that child table.
            If command.ChildTables.Contains("fraBLOB") Then
                Using oTA As New fraBLOBTableAdapter
                    ' The blob locale starts from the main locale, including any main-table
                    ' override, and can be replaced by the fraBLOB parameters' own "Locale" entry.
                    Dim sLocaleBLOB As String = sLocale
                    Dim bLiteMODE As Boolean = False

                    If Not command.LoadParameters("fraBLOB") Is Nothing Then
                        Dim oLocale As Object = command.LoadParameters("fraBLOB").Configuration("Locale")
                        Dim oLITE As Object = command.LoadParameters("fraBLOB").Configuration("Lite")

                        oTA.ClearBeforeFill = command.LoadParameters("fraBLOB").ClearBeforeFill
                        oTA.GetAdapter.FillLoadOption = command.LoadParameters("fraBLOB").FillLoadOption

                        If Not oLocale Is Nothing Then
                            sLocaleBLOB = oLocale.ToString.ToUpperInvariant
                        End If

                        ' As with "Raccolte", any non-Nothing "Lite" entry switches every fraBLOB
                        ' query below to its Lite variant.
                        bLiteMODE = Not oLITE Is Nothing
                    End If

                    ' The same precedence as the norCartello fill selects the blob query, so both
                    ' tables are loaded for the same key.
                    If Not String.IsNullOrEmpty(sRaccolta) Then
                        If Not bLiteMODE Then
                            oTA.FillByRaccoltaCartelliAndLocale(myDataSet.fraBLOB, sRaccolta, sLocaleBLOB)
                        Else
                            oTA.FillLiteByRaccoltaCartelliAndLocale(myDataSet.fraBLOB, sRaccolta, sLocaleBLOB)
                        End If
                    ElseIf Not String.IsNullOrEmpty(sCartelliList) Then
                        ' For a list key, the blob GUIDs come from the norCartello rows just
                        ' loaded rather than from the key itself. Nothing is loaded when no
                        ' cartello rows are present.
                        If myDataSet.norCartello.Rows.Count > 0 Then
                            Dim arr() As String = sCartelliList.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                            If arr IsNot Nothing AndAlso arr.Length > 0 Then
                                Dim oRowFilterBuilder As StringBuilder = Nothing
                                For Each sItem As String In arr
                                    If oRowFilterBuilder Is Nothing Then
                                        ' Builds an in-memory Select filter. For the key "a;b" the
                                        ' result is " GUIDF_fraBLOB is not null AND ( GUID = 'a'
                                        ' OR GUID = 'b' )" once the closing bracket is appended
                                        ' below.
                                        oRowFilterBuilder = New StringBuilder(String.Format(" GUIDF_fraBLOB is not null AND ( GUID = '{0}' ", sItem))
                                    Else
                                        oRowFilterBuilder.AppendFormat(" OR GUID = '{0}' ", sItem)
                                    End If
                                Next
                                If Not oRowFilterBuilder Is Nothing Then
                                    oRowFilterBuilder.Append(")")

                                    ' Sorting by GUIDF_fraBlob puts equal blob GUIDs next to each
                                    ' other, so comparing with the previous value (oGUIDBLOB) is
                                    ' enough to skip repeats. Example: blob values X, X, Y build
                                    ' the list "X;Y".
                                    Dim oCartelloRows() As cemfuDataSet.norCartelloRow = CType(myDataSet.norCartello.Select(oRowFilterBuilder.ToString, " GUIDF_fraBlob ASC "), cemfuDataSet.norCartelloRow())
                                    If Not oCartelloRows Is Nothing AndAlso oCartelloRows.Length > 0 Then
                                        Dim oGUIDBuilder As StringBuilder = Nothing
                                        Dim oGUIDBLOB As Guid = Guid.Empty
                                        For Each oCartello As cemfuDataSet.norCartelloRow In oCartelloRows
                                            Dim sGUIDBLOB As Guid = If(oCartello.IsGUIDF_fraBlobNull, Guid.Empty, oCartello.GUIDF_fraBlob)
                                            If sGUIDBLOB <> Guid.Empty AndAlso sGUIDBLOB <> oGUIDBLOB Then
                                                If oGUIDBuilder Is Nothing Then
                                                    oGUIDBuilder = New StringBuilder(sGUIDBLOB.ToString)
                                                Else
                                                    oGUIDBuilder.AppendFormat(";{0}", sGUIDBLOB.ToString)
                                                End If
                                                oGUIDBLOB = sGUIDBLOB
                                            End If
                                            ' The blob fill sits inside the loop, so it runs once
                                            ' per selected row with the list built so far. The
                                            ' last pass covers every distinct blob GUID, and
                                            ' ClearBeforeFill decides whether earlier passes' rows
                                            ' are kept.
                                            If Not oGUIDBuilder Is Nothing Then
                                                If bLiteMODE Then
                                                    oTA.FillLiteByItemList(myDataSet.fraBLOB, oGUIDBuilder.ToString, ";")
                                                Else
                                                    oTA.FillByItemList(myDataSet.fraBLOB, oGUIDBuilder.ToString, ";")
                                                End If
                                            End If
                                        Next
                                    End If

                                End If

                            End If
                        End If

                    ElseIf oKeyGuid = Guid.Empty Then
                        ' With no key at all, every fraBLOB row of Tipo "CAR" is loaded, matching
                        ' the unfiltered norCartello Fill.
                        If Not bLiteMODE Then
                            oTA.FillByTipo(myDataSet.fraBLOB, "CAR")
                        Else
                            oTA.FillLiteByTipo(myDataSet.fraBLOB, "CAR")
                        End If
                    Else
                        ' With a single Guid key, only that cartello's blob is loaded, and only if
                        ' the row was found and references a blob.
                        If myDataSet.norCartello.Rows.Count > 0 Then
                            Dim sFilter As String = String.Format(" GUID = '{0}' AND GUIDF_fraBlob is not null ", oKeyGuid)
                            Dim oCartelli() As cemfuDataSet.norCartelloRow = CType(myDataSet.norCartello.Select(sFilter, " GUIDF_fraBlob ASC "), cemfuDataSet.norCartelloRow())
                            If Not oCartelli Is Nothing AndAlso oCartelli.Length > 0 Then
                                Dim sGUIDBLOB As Guid = Guid.Empty
                                For Each oCartello As cemfuDataSet.norCartelloRow In oCartelli
                                    Dim sGUIDF_fraBlob As Guid = If(oCartello.IsGUIDF_fraBlobNull, Guid.Empty, oCartello.GUIDF_fraBlob)

                                    If sGUIDF_fraBlob <> Guid.Empty AndAlso sGUIDF_fraBlob <> sGUIDBLOB Then
                                        ' Forced off so that each blob fill adds to fraBLOB
                                        ' instead of clearing rows loaded by an earlier pass or an
                                        ' earlier call.
                                        oTA.ClearBeforeFill = False

                                        If Not bLiteMODE Then
                                            oTA.FillByBLOBGUID(myDataSet.fraBLOB, sGUIDF_fraBlob)
                                        Else
                                            oTA.FillLiteByBLOBGUID(myDataSet.fraBLOB, sGUIDF_fraBlob)
                                        End If
                                        sGUIDBLOB = sGUIDF_fraBlob
                                    End If
                                Next
                            End If
                        End If
                    End If
                End Using
            End If
        End If

        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds
    End Function

    ''' <summary>
    ''' Saves changes in dependency order. fraBLOB inserts and updates go first, then norCartello
    ''' inserts and updates, then norCartello deletes, then fraBLOB deletes. This way a blob exists
    ''' before a cartello referencing it through GUIDF_fraBlob is written, and the cartello is gone
    ''' before its blob is deleted.
    ''' </summary>
    Public Function Update(ds As DataSet, command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Update

        ' Like Fill, this needs a cemfuDataSet; TryCast gives Nothing for other DataSet types.
        Dim myDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        If DataObjectHelper.BeforeUpdate(Me, myDataSet, command) Then
            Dim rows As Integer = 0
            ' Collects a readable summary such as " returns  fraBLOB=1 norCartello=2
            ' norCartello=0". It is stored in ReturnValue in the Finally block, so it is set on
            ' failure too, with the exception message appended.
            Dim result As String = " returns "

            Try

                Using oTA As New norCartelloTableAdapter
                    'Eventuale fraBLOB legata alla copia shadow...
                    If command.ChildTables.Contains("fraBLOB") Then
                        Using oBLOBTA As New fraBLOBTableAdapter
                            ' Added or ModifiedCurrent selects new and changed rows only; deleted
                            ' rows are held back for the separate delete pass further down.
                            rows = oBLOBTA.Update(CType(myDataSet.fraBLOB, DataTable).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " fraBLOB=" & rows
                        End Using
                    End If


                    'Cartello...
                    rows = oTA.Update(CType(myDataSet.norCartello, DataTable).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    ' The two norCartello entries in the summary are, in order, the insert/update
                    ' count and the delete count.
                    result &= " norCartello=" & rows
                    'DELETE...
                    rows = oTA.Update(CType(myDataSet.norCartello, DataTable).Select(Nothing, Nothing, DataViewRowState.Deleted))
                    result &= " norCartello=" & rows

                    If command.ChildTables.Contains("fraBLOB") Then
                        Using oBLOBTA As New fraBLOBTableAdapter
                            rows = oBLOBTA.Update(CType(myDataSet.fraBLOB, DataTable).Select(Nothing, Nothing, DataViewRowState.Deleted))
                            result &= " fraBLOB=" & rows
                        End Using
                    End If

                End Using

            Catch ex As DBConcurrencyException
                ' A concurrency failure is recorded on the command and aborts it, the same way as
                ' any other exception below.
                result &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                result &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                command.ReturnValue = result
            End Try

        End If

        ' AfterUpdate runs even when BeforeUpdate refused the update.
        DataObjectHelper.AfterUpdate(Me, myDataSet, command)

        Return ds
    End Function

    ''' <summary>
    ''' Dispatches a named command. The name is compared in lower case, so "FillRaccolte" and
    ''' "fillraccolte" are equal, and any other name does nothing beyond the Before/After calls.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As Library.DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) Then

            ' The helper is built with cmdhelper_Filter as its row-filter callback and is disposed
            ' when the Using block ends.
            Using oCmdHelper As New DataObjectCommandHelper(Of cemfuDataSet.norCartelloRow, cemfuDataSet.norCartelloDataTable)(command, AddressOf cmdhelper_Filter)

                Select Case command.Name.ToLowerInvariant
                    Case "fillraccolte"
                        FillRaccolte(ds, command)
                    Case "generateshadowfrommaster"
                        GenerateShadowFromMaster(ds, command)
                    Case "removeunusedshadow"
                        RemoveUnUsedShadow(ds, command)
                End Select

            End Using
        End If

        DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds
    End Function

    ''' <summary>
    ''' Loads norCartelloGruppoView using the same KeyValue classification as Fill. Errors are
    ''' logged and Nothing is returned. The ByRef ds is never reassigned.
    ''' </summary>
    Public Function FillRaccolte(ByRef ds As DataSet, command As Library.DataObjectCommand) As DataSet

        Try

            Dim myDS As cemfuDataSet = TryCast(ds, cemfuDataSet)

            '    Se è stato richiesto [il] caricamento di raccoltE le presento [filtro obbligatorio come ora]
            '        a) se è stato richiesto il caricamento di raccolte con isME viene fornito l'uid del cartello al Framework.KeyValue
            '        b) se è stato richiesto il caricamento di raccolte senza ISME viene fornita in Framework.KeyValue il nome delle raccolte

            '    Se è stato richiesto il caricamento di raccoltE e la raccolta come icona non verra caricata tale raccolta quindi è giusto filtrare

            ' caricamento dati
            Dim sCartelliList As String = String.Empty
            Dim sRaccolta As String = String.Empty
            Dim oKeyGuid As Guid = Guid.Empty

            ' Same parsing as in Fill: a Guid, a Guid string, a raccolta name or a ";" list.
            If Not command.KeyValue Is Nothing Then
                If TypeOf (command.KeyValue) Is Guid Then
                    oKeyGuid = command.KeyValue
                Else
                    sCartelliList = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(sCartelliList) AndAlso Not sCartelliList.Contains(";") Then
                        If Not Guid.TryParse(sCartelliList, oKeyGuid) Then
                            sRaccolta = command.KeyValue.ToString()
                            sCartelliList = String.Empty
                        Else
                            sCartelliList = String.Empty
                        End If
                    End If
                End If
            End If

            Using oTA As New norCartelloGruppoViewTableAdapter()
                ' Default locale is the upper-cased application localisation or "IT". A "Locale"
                ' entry of "*" selects the query variants that take no locale argument.
                Dim sLocale As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

                If Not command.LoadParameters(String.Empty) Is Nothing Then
                    Dim oLocale As Object = command.LoadParameters(String.Empty).Configuration("Locale")

                    oTA.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    oTA.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                    If Not oLocale Is Nothing Then
                        sLocale = oLocale.ToString.ToUpperInvariant
                    End If
                End If

                ' A raccolta name takes precedence; with locale "*" the view is filled for that
                ' raccolta in every locale.
                If Not String.IsNullOrEmpty(sRaccolta) Then
                    If sLocale = "*" Then
                        oTA.FillByRaccolta(myDS.norCartelloGruppoView, sRaccolta)
                    Else
                        oTA.FillByRaccoltaAndLocale(myDS.norCartelloGruppoView, sRaccolta, sLocale)
                    End If
                ElseIf String.IsNullOrEmpty(sCartelliList) Then
                    If oKeyGuid = Guid.Empty Then
                        If sLocale = "*" Then
                            oTA.Fill(myDS.norCartelloGruppoView)
                        Else
                            oTA.FillByLocale(myDS.norCartelloGruppoView, sLocale)
                        End If
                    Else
                        ' A single Guid key loads by cartello GUID and ignores the locale
                        ' entirely.
                        oTA.FillByGUIDCartello(myDS.norCartelloGruppoView, oKeyGuid)
                    End If
                End If
            End Using
            Return ds

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Finds or creates the shadow row for the master norCartelloRow passed as KeyValue and puts it
    ''' in command.ReturnValue. A master whose Stato is "SHA" is returned as its own result. The
    ''' lookup tries the in-memory table first, then the database, and only then creates a new row.
    ''' On error ReturnValue is cleared and Nothing is returned.
    ''' </summary>
    Public Function GenerateShadowFromMaster(ByRef ds As DataSet, command As Library.DataObjectCommand) As DataSet
        Try

            Dim myDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
            ' KeyValue must be a norCartelloRow; any other type makes CType throw into the outer
            ' Catch.
            Dim oMasterCartelloRow As cemfuDataSet.norCartelloRow = CType(command.KeyValue, cemfuDataSet.norCartelloRow)
            Dim oShadowCartelloRow As cemfuDataSet.norCartelloRow = Nothing

            ' leggi master
            ' cerca shadow primo di qualsiasi stato derivato a partire da master
            ' se non c'è creane uno
            ' fai il riempimento ovvero _sdsave

            ' :CICLO_SHADOW
            '      shadow
            '      stato = SHA
            '      tipo = note massimo Guid
            '      Titolo, Scheda = speculare con master
            '      NumerazioneInterna = speculare con master
            '      NumerazioneInternaCopia = speculare con master
            '      Guid associata a master GRIGIO

            Dim sState As String = If(oMasterCartelloRow.IsStatoNull, "CRE", oMasterCartelloRow.Stato)

            ' cerca eventuale shadow
            If Not oMasterCartelloRow Is Nothing AndAlso sState <> "SHA" Then
                'Cartello!

                Dim sFilter As New StringBuilder(String.Format(" ( Stato = 'SHA' AND GruppoTematico IS Null AND (GUIDP_norCartelloMaster IS Null OR GUIDP_norCartelloMaster = '{0}')) ", oMasterCartelloRow.GUID.ToString))

                ' A matching shadow must agree with the master on these five fields. A null master
                ' field adds "IS Null"; any other value adds a named parameter. Example: Tipo
                ' "CAP" and a null Titolo give " AND Tipo = @Tipo " and " AND Titolo IS Null ".
                Dim arrFields() As String = {"GUIDF_fraBlob", "Tipo", "Titolo", "Localizzazione", "CI"}
                ' These parameters serve the database query directly; the in-memory pass below
                ' inlines them as literals instead.
                Dim lstPars As New List(Of SqlParameter)(5)
                For Each sField As String In arrFields
                    If oMasterCartelloRow.IsNull(sField) Then
                        sFilter.AppendFormat(" AND {0} IS Null ", sField)
                    Else
                        Dim oParameter As New SqlParameter(String.Concat("@", sField), oMasterCartelloRow.Item(sField))
                        sFilter.AppendFormat(" AND {0} = @{1} ", sField, sField)
                        lstPars.Add(oParameter)
                    End If
                Next

                ' Controllo nel dataSet In Memoria prima di ordinare al DataBase
                If myDS.norCartello.Rows.Count > 0 Then
                    Try
                        ' DataTable.Select has no parameters, so each @name is replaced by its
                        ' value in quotes, with embedded quotes doubled. Example: Titolo O'Neil
                        ' becomes 'O''Neil'.
                        Dim NewFilter As String = sFilter.ToString()

                        If lstPars.Count > 0 Then
                            For Each Par In lstPars
                                Dim key As String = Par.ParameterName.Replace("@", String.Empty)
                                Dim value As String = Par.Value.ToString
                                If value.Contains("'") Then
                                    value = value.Replace("'", "''")
                                End If
                                NewFilter = NewFilter.Replace(Par.ParameterName, "'" & value & "'")
                            Next
                        End If

                        ' Only the first matching row is used as the shadow.
                        Dim arrRows() As cemfuDataSet.norCartelloRow = CType(myDS.norCartello.Select(NewFilter), cemfuDataSet.norCartelloRow())

                        If Not arrRows Is Nothing Then
                            If arrRows.Length > 0 Then
                                oShadowCartelloRow = arrRows(0)
                            End If
                        End If
                    Catch ex As Exception
                        ' A failed in-memory search is only logged; the search then continues in
                        ' the database.
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If

                ' Controllo nel database prima di creare un nuovo Shadow
                If oShadowCartelloRow Is Nothing Then
                    Try

                        ' The same filter, with real SQL parameters, is run against norCartello.
                        ' ExecuteScalar gives the GUID of the first matching row, or Nothing when
                        ' none matches.
                        Dim NewFilter As String = " SELECT GUID FROM norCartello WHERE " & sFilter.ToString

                        Dim sConn As String = BaseApp.Current.ConnectionMan.MyConnection("doCartello.GenerateShadowFromMaster").ToString
                        Dim NewShadowGUID As Guid = Guid.Empty
                        Using oConn As New SqlConnection(sConn)
                            oConn.Open()
                            Using oCmd As New SqlCommand(NewFilter, oConn)
                                If lstPars.Count > 0 Then
                                    oCmd.Parameters.AddRange(lstPars.ToArray())
                                End If
                                Dim oResult As Object = oCmd.ExecuteScalar()
                                If Not oResult Is Nothing Then
                                    NewShadowGUID = New Guid(oResult.ToString)
                                End If
                            End Using
                            If oConn.State = ConnectionState.Open Then
                                oConn.Close()
                            End If
                        End Using

                        If NewShadowGUID <> Guid.Empty Then
                            ' A shadow found only in the database is loaded through Fill with a
                            ' copied command keyed by its Guid. ClearBeforeFill is turned off so
                            ' the rows already in the dataset, master included, survive; the row
                            ' is then looked up by GUID.
                            Dim Cmd As DataObjectCommand = command.GetCopy(".FillShadowCartello", String.Empty, NewShadowGUID)
                            Cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                            Fill(ds, Cmd)
                            oShadowCartelloRow = myDS.norCartello.FindByGUID(NewShadowGUID)
                        End If
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If

                If oShadowCartelloRow Is Nothing Then
                    ' Creo nuovo shadow e lo riempimento...
                    ' CREZIONE SHADOW ===============================================================================================

                    Using oTA As New StatisticheTableAdapter
                        ' A fresh GUID is drawn again until CountDuplicates reports zero for it.
                        Dim NewGUID As Guid = Guid.NewGuid
                        Dim Duplicates As Integer = 0

                        Do
                            Duplicates = CInt(oTA.CountDuplicates(NewGUID))
                            If (Duplicates <> 0) Then
                                NewGUID = Guid.NewGuid
                            End If
                        Loop While (Duplicates <> 0)

                        ' The new row copies the master's fields, setting nulls explicitly where
                        ' the master has them. Stato "SHA", a null GruppoTematico and
                        ' GUIDP_norCartelloMaster pointing to the master match the conditions the
                        ' search filter above looks for.
                        oShadowCartelloRow = myDS.norCartello.NewnorCartelloRow()
                        oShadowCartelloRow.GUID = NewGUID
                        If Not oMasterCartelloRow.IsCINull Then oShadowCartelloRow.CI = oMasterCartelloRow.CI Else oShadowCartelloRow.SetCINull()
                        If Not oMasterCartelloRow.IsDSNull Then oShadowCartelloRow.DS = oMasterCartelloRow.DS Else oShadowCartelloRow.SetDSNull()
                        If Not oMasterCartelloRow.IsflCIPersonalizzatoNull Then oShadowCartelloRow.flCIPersonalizzato = oMasterCartelloRow.flCIPersonalizzato Else oShadowCartelloRow.SetflCIPersonalizzatoNull()

                        oShadowCartelloRow.SetGruppoTematicoNull() ' FORBID ANY KIND OF FILTERING

                        If Not oMasterCartelloRow.IsGUIDF_fraBlobNull Then oShadowCartelloRow.GUIDF_fraBlob = oMasterCartelloRow.GUIDF_fraBlob Else oShadowCartelloRow.SetGUIDF_fraBlobNull()
                        If Not oMasterCartelloRow.IsGUIDP_SocietaNull Then oShadowCartelloRow.GUIDP_Societa = oMasterCartelloRow.GUIDP_Societa Else oShadowCartelloRow.SetGUIDP_SocietaNull()
                        If Not oMasterCartelloRow.IsLocalizzazioneNull Then oShadowCartelloRow.Localizzazione = oMasterCartelloRow.Localizzazione Else oShadowCartelloRow.SetLocalizzazioneNull()
                        If Not oMasterCartelloRow.IsNodoDXNull Then oShadowCartelloRow.NodoDX = oMasterCartelloRow.NodoDX Else oShadowCartelloRow.SetNodoDXNull()
                        If Not oMasterCartelloRow.IsNodoSXNull Then oShadowCartelloRow.NodoSX = oMasterCartelloRow.NodoSX Else oShadowCartelloRow.SetNodoSXNull()
                        If Not oMasterCartelloRow.IsNormeRiferimentoNull Then oShadowCartelloRow.NormeRiferimento = oMasterCartelloRow.NormeRiferimento Else oShadowCartelloRow.SetNormeRiferimentoNull()
                        ' These two fields are copied without a null check, so the master must
                        ' have values there; typed row getters throw on a null column.
                        oShadowCartelloRow.NumerazioneInterna = oMasterCartelloRow.NumerazioneInterna
                        oShadowCartelloRow.NumerazioneInternaCopia = oMasterCartelloRow.NumerazioneInternaCopia
                        If Not oMasterCartelloRow.IsSchedaNull Then oShadowCartelloRow.Scheda = oMasterCartelloRow.Scheda Else oShadowCartelloRow.SetSchedaNull()
                        If Not oMasterCartelloRow.IsSeparatoreNull Then oShadowCartelloRow.Separatore = oMasterCartelloRow.Separatore Else oShadowCartelloRow.SetSeparatoreNull()
                        oShadowCartelloRow.Stato = "SHA" ' MODIFICA DELLO STATO
                        oShadowCartelloRow.SYS = False
                        ' A null Tipo on the master becomes "CAP" on the shadow rather than null.
                        If Not oMasterCartelloRow.IsTipoNull Then oShadowCartelloRow.Tipo = oMasterCartelloRow.Tipo Else oShadowCartelloRow.Tipo = "CAP"
                        If Not oMasterCartelloRow.IsTipoNumerazioneNull Then oShadowCartelloRow.TipoNumerazione = oMasterCartelloRow.TipoNumerazione Else oShadowCartelloRow.SetTipoNumerazioneNull()
                        If Not oMasterCartelloRow.IsTitoloNull Then oShadowCartelloRow.Titolo = oMasterCartelloRow.Titolo Else oShadowCartelloRow.SetTitoloNull()
                        oShadowCartelloRow.GUIDP_norCartelloMaster = oMasterCartelloRow.GUID

                        ' The shared blob is loaded only when the shadow references one that is
                        ' not already in the dataset and the caller asked for fraBLOB. The loading
                        ' goes through the factory's fraBLOB data object with a new command
                        ' listing fraBLOB and Statistiche.
                        If Not oShadowCartelloRow.IsGUIDF_fraBlobNull AndAlso oShadowCartelloRow.fraBLOBRow Is Nothing Then
                            ' Caricamento fraBLOB RELATO
                            If command.ChildTables.Contains("fraBLOB") Then
                                Dim cmdFRA As New DataObjectCommand("FillNewShadowCartelloBLOB", oShadowCartelloRow.GUIDF_fraBlob, New String() {"fraBLOB", "Statistiche"})
                                Dim FastFRA As Library.Interfaces.IDataObject(Of DataSet) = CType(Me.FactoryParent.Create("fraBLOB"), Library.Interfaces.IDataObject(Of DataSet))

                                If Not command.LoadParameters("fraBLOB") Is Nothing Then
                                    Dim oLITE As Object = command.LoadParameters("fraBLOB").Configuration("Lite")

                                    ' The new command takes its ClearBeforeFill, FillLoadOption
                                    ' and "Lite" setting from this command's fraBLOB parameters,
                                    ' so the blob is loaded the same way Fill would load it.
                                    cmdFRA.LoadParameters(String.Empty).ClearBeforeFill = command.LoadParameters("fraBLOB").ClearBeforeFill
                                    cmdFRA.LoadParameters(String.Empty).FillLoadOption = command.LoadParameters("fraBLOB").FillLoadOption

                                    If Not oLITE Is Nothing Then
                                        cmdFRA.LoadParameters(String.Empty).Configuration("Lite") = oLITE
                                    End If
                                End If

                                FastFRA.Fill(ds, cmdFRA)

                            End If

                        End If

                        ' The row stays detached until here, after the optional blob load, and is
                        ' then added to norCartello.
                        myDS.norCartello.AddnorCartelloRow(oShadowCartelloRow)

                    End Using

                End If
            Else
                ' Non cerco lo shadow, sto creando sicuramente un cartello...
                oShadowCartelloRow = oMasterCartelloRow
            End If

            ' The caller reads the found, loaded or newly created shadow, or the master itself,
            ' from ReturnValue.
            command.ReturnValue = oShadowCartelloRow

        Catch ex As Exception
            command.ReturnValue = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
            Return Nothing
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Deletes the shadow norCartelloRow passed as KeyValue when nothing uses it. A shadow that is
    ''' still only Added is simply deleted. For a saved shadow, the database is checked for
    ''' relVRCartello links and for other cartelli sharing its blob, and the shadow and its blob are
    ''' deleted only when both counts are zero. Errors are logged and Nothing is returned.
    ''' </summary>
    Public Function RemoveUnUsedShadow(ByRef ds As DataSet, command As Library.DataObjectCommand) As DataSet
        Try

            Dim myDS As cemfuDataSet = TryCast(ds, cemfuDataSet)

            ' leggi master
            ' cerca le VR che lo puntano come bullet
            ' se non ce ne sono elimina shadow


            Dim oShadowCartelloRow As cemfuDataSet.norCartelloRow = CType(command.KeyValue, cemfuDataSet.norCartelloRow)
            Dim oRelVRRows() As cemfuDataSet.relVRCartelloRow = Nothing
            Dim sState As String = String.Empty
            ' Deleted and Detached rows are skipped because their relations and Stato can no
            ' longer be read as current values.
            If Not oShadowCartelloRow Is Nothing AndAlso oShadowCartelloRow.RowState <> DataRowState.Deleted AndAlso oShadowCartelloRow.RowState <> DataRowState.Detached Then
                oRelVRRows = oShadowCartelloRow.GetrelVRCartelloRows
                sState = If(oShadowCartelloRow.IsStatoNull, "CRE", oShadowCartelloRow.Stato)
            End If


            ' Only an unused shadow with state "SHA" that is not already deleted or removed is
            ' considered (oRelVRRows stays Nothing then). A missing Stato counts as "CRE".
            If Not oRelVRRows Is Nothing AndAlso (oRelVRRows.Length = 0) AndAlso sState = "SHA" Then
                ' Cancello lo shadow non utilizzato...
                If oShadowCartelloRow.RowState = DataRowState.Added Then
                    ' Se in Add basta effettuare il delete, non esisterà nel DB finale
                    oShadowCartelloRow.Delete()
                Else

                    'Controllo comunque se ci sono VR come Bullet Shadow per un guid esitente (possibilità rara ma possibile)

                    Dim sFilter As String = " SELECT COUNT (GUIDP_VR) FROM relVRCartello WHERE GUID_norCartello = @GUIDCartello "

                    ' For a shadow that already exists in the database, links are counted there
                    ' too. Links deleted locally but not yet saved are excluded, since the
                    ' database still holds them.
                    Dim cartelloGUID As Guid = oShadowCartelloRow.GUID
                    Dim listPars As New List(Of SqlParameter) From {
                        New SqlParameter("@GUIDCartello", cartelloGUID)
                    }

                    ' Controllo nel dataSet In Memoria prima di ordinare al DataBase
                    Dim relVRRows() As cemfuDataSet.relVRCartelloRow = CType(myDS.relVRCartello.Select(" GUID_norCartello = '" & cartelloGUID.ToString & "' ", String.Empty, DataViewRowState.Deleted), cemfuDataSet.relVRCartelloRow())
                    ' relVRCartello rows in the Deleted state for this cartello, if any, turn into
                    ' exclusions on the count query.
                    If Not relVRRows Is Nothing AndAlso relVRRows.Length > 0 Then
                        ' Ci sono delle VR Eliminate, evitare il conteggio delle stesse...
                        Dim Cnt As Integer = 0
                        Dim sFilterBuilder As StringBuilder = Nothing
                        For Each relVRRow In relVRRows
                            If relVRRow.RowState = DataRowState.Deleted Then
                                ' Parameters are numbered in order. Two deleted links give " AND (
                                ' GUIDP_VR <> @GUIDVR0 AND GUIDP_VR <> @GUIDVR1  ) " appended to
                                ' the count query.
                                Dim sGUIDVR_Param As String = "@GUIDVR" & CStr(Cnt)
                                ' A deleted row keeps only its Original values, so the VR GUID
                                ' must be read from that version.
                                Dim GUIDVR As Guid = CType(relVRRow.Item("GUIDP_VR", DataRowVersion.Original), Guid)
                                Dim oPar As New SqlParameter(sGUIDVR_Param, GUIDVR)

                                listPars.Add(oPar)

                                If sFilterBuilder Is Nothing Then
                                    sFilterBuilder = New StringBuilder(" GUIDP_VR <> " & sGUIDVR_Param)
                                Else
                                    sFilterBuilder.AppendFormat(" AND GUIDP_VR <> {0} ", sGUIDVR_Param)
                                End If
                                Cnt += 1
                            End If
                        Next
                        If Not sFilterBuilder Is Nothing Then
                            sFilter &= " AND ( " & sFilterBuilder.ToString & " ) "
                        End If
                    End If

                    ' Controllo nel database....
                    Dim sConn As String = BaseApp.Current.ConnectionMan.MyConnection("doCartello.RemoveUnUsedShadow").ToString

                    Dim Result As Object = Nothing

                    Using oConn As New SqlConnection(sConn)
                        oConn.Open()
                        Using oCmd As New SqlCommand(sFilter, oConn)
                            oCmd.Parameters.AddRange(listPars.ToArray)
                            Result = oCmd.ExecuteScalar()
                        End Using
                        If oConn.State = ConnectionState.Open Then
                            oConn.Close()
                        End If
                    End Using

                    ' Se il cartello non è messo sullo scaffale cancello anche l'eventuale BLOB e Statistiche Associate

                    ' Eventualmente Elimina
                    If Not Result Is Nothing AndAlso IsNumeric(Result) AndAlso CInt(Result) = 0 Then
                        '*******************************************************
                        '    CONTROLLO FRABLOB ASSOCIATO
                        '*******************************************************
                        Dim oFRARow As cemfuDataSet.fraBLOBRow = oShadowCartelloRow.fraBLOBRow
                        ' Deletion here goes through the shadow's fraBLOB row. When there is no
                        ' such row, or it is already deleted, the shadow is left in place.
                        If Not oFRARow Is Nothing AndAlso oFRARow.RowState <> DataRowState.Deleted Then

                            ' Cancello lo shadow non utilizzato...
                            ' Se in Add basta effettuare il delete, non esisterà nel DB finale
                            If oFRARow.RowState = DataRowState.Added Then
                                ' A blob row that is still Added exists only in memory, so the
                                ' shadow and the blob can be deleted without asking the database.
                                oShadowCartelloRow.Delete()
                                oFRARow.Delete()
                            Else
                                ' Counts other cartelli in the database that point to the same
                                ' blob. The shadow and its blob are deleted only when none do.
                                Dim sFilterFra As String = " SELECT COUNT (GUID) FROM norCartello WHERE GUIDF_fraBLOB = @GUIDBLOB AND GUID <> @GUIDCartello "
                                Dim oFRAResult As Object = Nothing

                                ' Anzichè creare un filler per un semplice conteggio lo lascio qui...
                                Using oConn As New SqlConnection(sConn)
                                    oConn.Open()
                                    Using oCmd As New SqlCommand(sFilterFra, oConn)
                                        oCmd.Parameters.AddWithValue("@GUIDBLOB", oFRARow.GUID)
                                        oCmd.Parameters.AddWithValue("@GUIDCartello", cartelloGUID)
                                        oFRAResult = oCmd.ExecuteScalar()
                                    End Using
                                    If oConn.State = ConnectionState.Open Then
                                        oConn.Close()
                                    End If
                                End Using

                                ' Eventualmente Elimina
                                If Not oFRAResult Is Nothing AndAlso IsNumeric(oFRAResult) AndAlso CInt(oFRAResult) = 0 Then
                                    ' The shadow is deleted before its blob, matching the delete
                                    ' order Update follows when saving.
                                    oShadowCartelloRow.Delete()
                                    oFRARow.Delete()
                                End If
                            End If
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return Nothing
        End Try

        Return ds
    End Function
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Created on first access with room for 10 entries; each later call returns the same list
    ''' instance.
    ''' </summary>
    Public ReadOnly Property Companions As System.Collections.Generic.List(Of Library.Interfaces.IDataObjectCompanion) Implements Library.Interfaces.IDataObjectBase.Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of Library.Interfaces.IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As Library.DataObjectFactory Implements Library.Interfaces.IDataObjectBase.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As Library.DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Public Property Table As String Implements Library.Interfaces.IDataObjectBase.Table
        Get
            ' Falls back to "norCartello" whenever the stored name is null or empty, including
            ' after an empty value is set.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "norCartello"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Callback for DataObjectCommandHelper that picks rows from norCartello by the helper's key
    ''' type and stores them in e.Rows. Item and Parent match a single GUID. The list forms test
    ''' whether the row's GUID text occurs in the list string. Example: MultipleRecords "a;b"
    ''' selects rows whose GUID text is "a" or "b". The default case filters by GruppoTematico taken
    ''' from the parent key.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.norCartelloRow, cemfuDataSet.norCartelloDataTable), e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.norCartelloRow, cemfuDataSet.norCartelloDataTable))
        Dim sFilter As String = String.Empty

        Select Case sender.KeyType
            Case enKeyType.Item
                sFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case enKeyType.Parent
                sFilter = String.Format(" GUIDP_norCartelloMaster = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_norCartelloMaster,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                Dim oGruppoTematico As String = If(sender.Parent.KeyValue Is Nothing, String.Empty, sender.Parent.KeyValue.ToString)
                ' A missing parent key or Guid.Empty leaves the filter empty, and an empty Select
                ' filter returns every row.
                If Not String.IsNullOrEmpty(oGruppoTematico) AndAlso oGruppoTematico <> Guid.Empty.ToString Then
                    sFilter = String.Format(" GruppoTematico = '{0}'", oGruppoTematico)
                End If
        End Select

        ' In the Ready state the default Select is used; otherwise e.State is passed as the
        ' row-state filter, so only rows in that state are returned.
        If e.State = enDataObjectCommandState.Ready Then
            e.Rows = CType(e.Table.Select(sFilter), cemfuDataSet.norCartelloRow())
        Else
            e.Rows = CType(e.Table.Select(sFilter, String.Empty, e.State), cemfuDataSet.norCartelloRow())
        End If
    End Sub

#End Region

End Class
