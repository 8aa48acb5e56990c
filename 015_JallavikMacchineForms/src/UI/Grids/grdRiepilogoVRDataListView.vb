' Shows a summary grid of "Requisito" or "norPericolo" rows, each paired with its linked
' docFTVRScheda records, with per-row icons, date formatting and grouping by pass status and by
' date. Init must run first and only runs once: it stores the data member, sets up icons and
' display options, loads the column layout, wires grouping delegates on two columns and binds the
' grid to the docFTVR1View table. Reload then rebuilds docFTVR1View from the dataset with a LINQ
' left-join query. The data member saved by Init picks both the query branch in Reload and the
' icon scheme in ImageGetting.
Imports BrightIdeasSoftware
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Grids
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets

Namespace UI.Grids

    ''' <summary>
    ''' Relies on the base ucDataListView for LoadLayout, SetDataSource, BindingSourceDataSource,
    ''' BindingSourceFilter and ObjectToDataRow; every grid row is a docFTVR1View row reached
    ''' through a DataRowView.
    ''' </summary>
    Public Class grdRiepilogoVRDataListView
        Inherits ucDataListView

#Region "Member variables"

        ''' <summary>
        ''' Icon libraries are fetched from the current icon manager inside Init and kept here so
        ''' the grid's image list properties can be set from them.
        ''' </summary>
        Private il24 As ImageList = Nothing
        Private il32 As ImageList = Nothing
        Private il64 As ImageList = Nothing
        ''' <summary>
        ''' Guards Init so its setup runs once; it is set back to False if Init throws.
        ''' </summary>
        Private boInit As Boolean = False
        ''' <summary>
        ''' Set only by Init and compared with "Requisito" and "norPericolo" in Reload and
        ''' ImageGetting; any other value makes Reload just clear the table.
        ''' </summary>
        Private sSourceDataMember As String = String.Empty

#End Region

#Region "Properties"

        ''' <summary>
        ''' True only after an Init call that finished without an exception.
        ''' </summary>
        Public ReadOnly Property IsInit As Boolean
            Get
                Return Me.boInit
            End Get
        End Property

        ''' <summary>
        ''' Exposes the data member passed to Init, which decides which source table Reload queries.
        ''' </summary>
        Public ReadOnly Property SourceDataMember As String
            Get
                Return Me.sSourceDataMember
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Classico e blindatissimo metodo di inizializzazione della'oggetto.
        ''' </summary>
        ''' <returns>True/False se l'operazione va a buon fine o meno.</returns>
        Public Overloads Function Init(objDataSource As Object, sDataMember As String) As Boolean
            ' Passes an empty filter, so the three-argument overload never sets
            ' BindingSourceFilter.
            Return Me.Init(objDataSource, sDataMember, String.Empty)
        End Function

        ''' <summary>
        ''' Classico e blindatissimo metodo di inizializzazione della'oggetto.
        ''' </summary>
        ''' <returns>True/False se l'operazione va a buon fine o meno.</returns>
        Public Overloads Function Init(objDataSource As Object, sDataMember As String, sFilter As String) As Boolean

            ' A second call after a successful Init skips all setup and returns True, even if the
            ' new arguments differ.
            Try


                ' Inizializzazione della griglia !
                ' Verifichiamo di non essere già inizializzati...
                If Not Me.boInit Then
                    ' Stored before any step that can throw, so a failed Init still leaves this
                    ' value set.
                    Me.sSourceDataMember = sDataMember

                    ' Se l'oggetto non e' ancora stato inizializzato...
                    ' ...carichiamo le icone per il grid...
                    Me.il24 = absIconManager.Current.Library(enIconSize.Size24x24)
                    Me.il32 = absIconManager.Current.Library(enIconSize.Size32x32)
                    Me.il64 = absIconManager.Current.Library(enIconSize.Size64x64)

                    ' The 24-pixel icons serve as the small images, the 32-pixel icons as the
                    ' large images and the 64-pixel icons feed the custom renderer.
                    Me.BaseSmallImageList = il24
                    Me.SmallImageList = il24
                    Me.LargeImageList = il32
                    Me.CustomRendererImageList = il64

                    ' Owner drawing is turned on here so that the renderer assigned below to the
                    ' last column is used.
                    Me.OwnerDraw = True
                    Me.ColumnCheckVisible = False
                    Me.ColumnRadioVisible = False
                    Me.ColumnIconVisible = True

                    Me.RowHeight = 30

                    Me.TileSize = New Size(192, 68)

                    ' .. Carichiamola la definizione delle colonne ...
                    If MyBase.LoadLayout("DOCFTVR2SCHEDA.MAN") Then

                        ' Formattiamo l'ultima colonna con una funzioncina particolare che disegna
                        ' una sorta di exploded-cell tutta disegnata in GDI, zoz e olè !
                        Dim col As OLVColumn = Me.AllColumns.LastOrDefault
                        ' LastOrDefault returns Nothing when the layout defined no columns, so the
                        ' renderer and pass grouping are then skipped.
                        If col IsNot Nothing Then
                            col.Renderer = New clRiepilogoPassRenderer
                            col.GroupKeyGetter = AddressOf Me.colPass_GroupKeyGetter
                            col.GroupKeyToTitleConverter = AddressOf Me.colPass_GroupKeyToTitleConverter
                        End If
                        ' Indexing AllColumns(3) throws when fewer than four columns exist; the
                        ' exception lands in the Catch and Init returns False. The fourth column
                        ' groups by the scheda date whatever it displays.
                        col = Me.AllColumns(3)
                        If col IsNot Nothing Then
                            col.GroupKeyGetter = AddressOf Me.colDate_GroupKeyGetter
                            col.GroupKeyToTitleConverter = AddressOf Me.colDate_GroupKeyToTitleConverter
                        End If

                        ' The grid is always bound to "docFTVR1View", not to sDataMember;
                        ' sDataMember only steers the query Reload runs to fill that table.
                        If MyBase.SetDataSource(objDataSource, "docFTVR1View") Then
                            ' The filter is applied only after binding succeeds, and an empty or
                            ' Nothing filter leaves the current filter alone.
                            If Not String.IsNullOrEmpty(sFilter) Then Me.BindingSourceFilter = sFilter
                        End If
                    End If

                    ' Reached even when LoadLayout returned False, so IsInit does not show whether
                    ' columns and data were bound.
                    Me.boInit = True
                End If

            Catch ex As Exception
                ' Any exception during setup leaves the grid marked uninitialised, so a later Init
                ' call runs the whole setup again.
                Me.boInit = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return Me.boInit

        End Function

        ''' <summary>
        ''' Bounds of Integer.MinValue and Integer.MaxValue with Guid.Empty: for "Requisito" only
        ''' rows whose GUIDP_Norma is Guid.Empty pass the norma test.
        ''' </summary>
        Public Overloads Function Reload() As Boolean
            Return Me.Reload(Integer.MinValue, Integer.MaxValue, Guid.Empty)
        End Function

        ''' <summary>
        ''' Uses Guid.Empty as the norma, which matters only on the "Requisito" branch.
        ''' </summary>
        Public Overloads Function Reload(iNodoSX As Integer, iNodoDX As Integer) As Boolean
            Return Me.Reload(iNodoSX, iNodoDX, Guid.Empty)
        End Function
        ''' <summary>
        ''' Rebuilds docFTVR1View from the bound cemfuDataSet and returns False if any step throws,
        ''' with the exception logged.
        ''' </summary>
        Public Overloads Function Reload(iNodoSX As Integer, iNodoDX As Integer, gGUIDP_Norma As Guid) As Boolean
            Dim boRet As Boolean = True
            Try

                ' Depends on Init having bound a cemfuDataSet; if the source is another type or
                ' missing, the cast or the next line throws and Reload returns False.
                Dim cemfu As cemfuDataSet = Me.BindingSourceDataSource
                ' Azzeriamo la tabella di work...
                cemfu.docFTVR1View.Clear()

                ' The query result is held as Object and handed to CopyToDataTable.
                Dim objValue As Object
                ' The Where keeps nodes strictly inside the interval (NodoSX > iNodoSX and NodoDX
                ' < iNodoDX, nulls read as 0), drops Tipo "CAP" (a null Tipo counts as "CAP" and
                ' is dropped) and requires the given norma. For example, bounds 10 and 25 keep
                ' nodes whose NodoSX is 11 or more and whose NodoDX is 24 or less. The two Group
                ' Join ... DefaultIfEmpty steps are left outer joins through relVRSchedaRequisito
                ' to docFTVRScheda: a requisito without a scheda still gives one row, with DBNull,
                ' empty, 0 or DateTime.MinValue in the Scheda fields, and one linked to several
                ' schede gives several rows. Rows come out ordered by NodoSX, and the AR, Campo
                ' and Tot fields are fixed empty values.
                If Me.SourceDataMember = "Requisito" Then

                    ' ... e navighiamo la struttura gerarchica usando la via RELAZIONALE !!
                    ' ... ordiniamo la collection per Nodo dell'oggetto secondario ...
                    ' ... e carichiamo i dati definitivi... 
                    objValue = From req In cemfu.Requisito _
                               Where If(req.IsNodoSXNull, 0, req.NodoSX) > iNodoSX _
                                   And If(req.IsNodoDXNull, 0, req.NodoDX) < iNodoDX _
                                   And If(req.IsTipoNull, "CAP", req.Tipo) <> "CAP" _
                                   And req.GUIDP_Norma = gGUIDP_Norma _
                               Group Join rel In cemfu.relVRSchedaRequisito On req.GUID Equals If(rel Is Nothing, _
                                                                                                  Guid.Empty, _
                                                                                                  rel.GUID_Requisito) _
                               Into tmpRel = Group _
                               From rel In tmpRel.DefaultIfEmpty _
                               Group Join scheda In cemfu.docFTVRScheda On If(rel Is Nothing, _
                                                                              Guid.Empty, _
                                                                              rel.GUIDP_VRScheda) Equals If(scheda Is Nothing, _
                                                                                                            Guid.Empty, _
                                                                                                            scheda.GUID) _
                               Into tmpScheda = Group _
                               From scheda In tmpScheda.DefaultIfEmpty _
                               Order By If(req.IsNodoSXNull, 0, req.NodoSX) _
                               Select RequisitoGUID = req.GUID,
                                      RequisitoTipo = req.Tipo,
                                      RequisitoCI = If(req.IsCINull, String.Empty, req.CI),
                                      RequisitoTitolo = If(req.IsTitoloNull, String.Empty, req.Titolo),
                                      RequisitoScheda = If(req.IsSchedaNull, 0, req.Scheda),
                                      RequisitoDS = If(req.IsDSNull, String.Empty, req.DS),
                                      RequisitoNodoSX = If(req.IsNodoSXNull, 0, req.NodoSX),
                                      RequisitoNodoDX = If(req.IsNodoDXNull, 0, req.NodoDX),
                                      SchedaGUID = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUID)),
                                      SchedaGUIDP_DOC = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUIDP_DOC)),
                                      NormaGUID = req.GUIDP_Norma,
                                      SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull, String.Empty, scheda.Tipo)),
                                      SchedaApplicabile = If(scheda Is Nothing, 0, If(scheda.IsApplicabileNull, 0, scheda.Applicabile)),
                                      SchedaConforme = If(scheda Is Nothing, 0, If(scheda.IsConformeNull, 0, scheda.Conforme)),
                                      SchedaDtScheda = If(scheda Is Nothing, DateTime.MinValue, If(scheda.IsdtSchedaNull, DateTime.MinValue, scheda.dtScheda)),
                                      SchedaFirma = If(scheda Is Nothing, Convert.DBNull, CObj(If(scheda.IsFirmaNull, String.Empty, scheda.Firma))),
                                      SchedaMansione = If(scheda Is Nothing, Convert.DBNull, CObj(If(scheda.IsMansioneNull, String.Empty, scheda.Mansione))),
                                      ARGUID = Guid.Empty,
                                      ARCI = String.Empty,
                                      CampoGUID = Guid.Empty,
                                      CampoTipo = String.Empty,
                                      CampoFormato = String.Empty,
                                      CampoStato = String.Empty,
                                      CampoOrdine = 0,
                                      CampoTitolo = String.Empty,
                                      CampoDS = String.Empty,
                                      CampoValore = Convert.DBNull,
                                      CampoNote = Convert.DBNull,
                                      TotCartelli = 0,
                                      TotNorme = 0,
                                      TotPericoli = 0,
                                      TotRequisiti = 0,
                                      TotAllegati = 0

                    ' The table was cleared just above, so the load option has no existing rows to
                    ' keep; each projected row becomes a new docFTVR1View row.
                    DataSetLinqOperators.CopyToDataTable(objValue, cemfu.docFTVR1View, LoadOption.PreserveChanges)

                ElseIf Me.SourceDataMember = "norPericolo" Then

                    ' ... e navighiamo la struttura gerarchica usando la via RELAZIONALE !!
                    Dim objPericoli As Object = From per In cemfu.norPericolo _
                                                Where If(per.IsNodoSXNull, 0, per.NodoSX) > iNodoSX _
                                                    And If(per.IsNodoDXNull, 0, per.NodoDX) < iNodoDX _
                                                    And If(per.IsTipoNull, "CAP", per.Tipo) <> "CAP" _
                                                Group Join rel In cemfu.relVRSchedaPericolo On per.GUID Equals If(rel Is Nothing, _
                                                                                                                  Guid.Empty, _
                                                                                                                  rel.GUID_norPericolo) _
                                                Into tmpRel = Group _
                                                From rel In tmpRel.DefaultIfEmpty _
                                                Group Join scheda In cemfu.docFTVRScheda On If(rel Is Nothing, _
                                                                                               Guid.Empty, _
                                                                                               rel.GUIDP_VRScheda) Equals If(scheda Is Nothing, _
                                                                                                                             Guid.Empty, _
                                                                                                                             scheda.GUID) _
                                                Into tmpScheda = Group _
                                                From scheda In tmpScheda.DefaultIfEmpty _
                                                Order By If(per.IsNodoSXNull, 0, per.NodoSX) _
                                                Select RequisitoGUID = per.GUID,
                                                       RequisitoTipo = per.Tipo,
                                                       RequisitoCI = If(per.IsCINull, String.Empty, per.CI),
                                                       RequisitoTitolo = If(per.IsTitoloNull, String.Empty, per.Titolo),
                                                       RequisitoScheda = If(per.IsSchedaNull, 0, per.Scheda),
                                                       RequisitoDS = If(per.IsDSNull, String.Empty, per.DS),
                                                       RequisitoNodoSX = If(per.IsNodoSXNull, 0, per.NodoSX),
                                                       RequisitoNodoDX = If(per.IsNodoDXNull, 0, per.NodoDX),
                                                       SchedaGUID = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUID)),
                                                       SchedaGUIDP_DOC = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUIDP_DOC)),
                                                       NormaGUID = Guid.Empty,
                                                       SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull, String.Empty, scheda.Tipo)),
                                                       SchedaApplicabile = If(scheda Is Nothing, 0, If(scheda.IsApplicabileNull, 0, scheda.Applicabile)),
                                                       SchedaConforme = If(scheda Is Nothing, 0, If(scheda.IsConformeNull, 0, scheda.Conforme)),
                                                       SchedaDtScheda = If(scheda Is Nothing, DateTime.MinValue, If(scheda.IsdtSchedaNull, DateTime.MinValue, scheda.dtScheda)),
                                                       SchedaFirma = If(scheda Is Nothing, Convert.DBNull, CObj(If(scheda.IsFirmaNull, String.Empty, scheda.Firma))),
                                                       SchedaMansione = If(scheda Is Nothing, Convert.DBNull, CObj(If(scheda.IsMansioneNull, String.Empty, scheda.Mansione))),
                                                       ARGUID = Guid.Empty,
                                                       ARCI = String.Empty,
                                                       CampoGUID = Guid.Empty,
                                                       CampoTipo = String.Empty,
                                                       CampoFormato = String.Empty,
                                                       CampoStato = String.Empty,
                                                       CampoOrdine = 0,
                                                       CampoTitolo = String.Empty,
                                                       CampoDS = String.Empty,
                                                       CampoValore = Convert.DBNull,
                                                       CampoNote = Convert.DBNull,
                                                       TotCartelli = 0,
                                                       TotNorme = 0,
                                                       TotPericoli = 0,
                                                       TotRequisiti = 0,
                                                       TotAllegati = 0

                    ' Loads the pericolo rows into the same work table in the same way as the
                    ' requisito branch.
                    DataSetLinqOperators.CopyToDataTable(objPericoli, cemfu.docFTVR1View, LoadOption.PreserveChanges)
                End If

                ' Marks the loaded rows unchanged, so the work table holds no pending changes
                ' after a reload.
                cemfu.docFTVR1View.AcceptChanges()

            Catch ex As Exception
                ' If the failure happens after the Clear, the table may be left empty or partly
                ' filled.
                boRet = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boRet
        End Function

        Private Sub grdRiepilogoVRDataListView_CellToolTipShowing(sender As Object, e As ToolTipShowingEventArgs)
        End Sub

        ''' <summary>
        ''' The image index is a base icon plus a state offset. For "Requisito" the base is 254 and
        ''' the offsets are 0 with no applicability value, 1 for Applicabile 255, and 2, 3 or 4 for
        ''' Applicabile 1 with Conforme 0, 1 or 255. For example, Applicabile 1 with Conforme 0
        ''' gives 254 + 2 = 256.
        ''' </summary>
        Private Sub grdRiepilogoVRDataListView_ImageGetting(sender As Object, e As DataListViewValueCancelEventArgs) Handles Me.ImageGetting
            Try
                ' ObjectToDataRow turns the grid's row object into the underlying docFTVR1View row
                ' so its columns can be read by name.
                Dim dr As DataRow = MyBase.ObjectToDataRow(e.RowObject)

                Dim iIDIcon As Integer = 254
                Dim iState As Integer = 0

                If Me.SourceDataMember = "Requisito" Then

                    ' A row without a scheda has SchedaApplicabile 0 from Reload, so it keeps
                    ' offset 0; a DBNull here would make CInt throw and send the handler to the
                    ' Catch.
                    Select Case CInt(dr.Item("SchedaApplicabile"))
                        Case 1
                            Select Case CInt(dr.Item("SchedaConforme"))
                                Case 1
                                    iState = 3
                                Case 0
                                    iState = 2
                                Case 255
                                    iState = 4
                            End Select

                        Case 255
                            iState = 1
                    End Select
                Else

                    ' Non-requisito rows use base 357 with offsets 3 to 6 for scheda states; when
                    ' no state applies, offsets 0 to 2 come from the row type.
                    iIDIcon = 357

                    Select Case CInt(dr.Item("SchedaApplicabile"))
                        Case 1

                            Select Case CInt(dr.Item("SchedaConforme"))
                                Case 1
                                    iState = 5
                                Case 0
                                    iState = 4
                                Case 255
                                    iState = 6
                            End Select
                        Case 255
                            iState = 3

                        Case Else
                            ' A null RequisitoTipo is read as "PER", which falls to Case Else and
                            ' gives offset 0, the same as any unlisted type. The comparison
                            ' ignores case because the value is upper-cased first.
                            Dim sTipo As String = If(dr.IsNull("RequisitoTipo"), "PER", dr("RequisitoTipo").ToString.ToUpperInvariant)
                            Select Case sTipo
                                Case "PEV"
                                    iState = 1
                                Case "PES"
                                    iState = 2
                                Case Else
                                    iState = 0
                            End Select

                    End Select
                End If


                ' For example, a non-requisito row with no scheda and Tipo "pes" gets 357 + 2 =
                ' 359.
                e.Value = iIDIcon + iState
            Catch ex As Exception
                ' Any error while reading the row gives -1 as the image index.
                e.Value = -1
            End Try

            Return
        End Sub

        ''' <summary>
        ''' Turns each cell value into display text: DateTime.MinValue, which Reload writes when
        ''' there is no scheda date, shows as "n.d.", and other dates use the current culture's
        ''' short date format. Any other value uses ToString and Nothing gives an empty string;
        ''' DBNull is not Nothing, so it goes through ToString.
        ''' </summary>
        Private Sub grdRiepilogoVRDataListView_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles Me.CustomAspectToStringConverting
            If e.Value IsNot Nothing Then
                If TypeOf e.Value Is DateTime Then
                    ' e.Value is typed Object, so this equality test is late-bound against
                    ' DateTime.MinValue.
                    If e.Value = DateTime.MinValue Then
                        e.Format = "n.d."
                    Else
                        e.Format = CType(e.Value, Date).ToShortDateString
                    End If
                Else
                    e.Format = e.Value.ToString
                End If
            Else
                e.Format = String.Empty
            End If
        End Sub

        ''' <summary>
        ''' Group key 0 means passed: Applicabile 1 with Conforme 1, or Applicabile 255. Every other
        ''' case gives 1, including rows with no scheda, null columns read as 0 and row objects that
        ''' are not DataRowViews. For example, Applicabile 1 with Conforme 0 gives key 1 and falls
        ''' under the "NO" title.
        ''' </summary>
        Private Function colPass_GroupKeyGetter(rowObject As Object) As Object
            Dim objGroupKey As Object = 1

            If rowObject IsNot Nothing AndAlso TypeOf rowObject Is DataRowView Then
                Dim dr As DataRow = CType(rowObject, DataRowView).Row

                Select Case CByte(If(dr.IsNull("SchedaApplicabile"), 0, CByte(dr("SchedaApplicabile"))))
                    Case 1
                        If CByte(If(dr.IsNull("SchedaConforme"), 0, CByte(dr("SchedaConforme")))) = 1 Then objGroupKey = 0
                    Case 255
                        objGroupKey = 0
                End Select
            End If

            ' Ritorniamo la chiave stessa del gruppo...
            Return objGroupKey
        End Function

        ''' <summary>
        ''' Key 0 becomes "OK"; a Nothing key, read as 1, and any other key become "NO".
        ''' </summary>
        Private Function colPass_GroupKeyToTitleConverter(groupKey As Object) As String

            Dim objTitle As String = "Stato"

            Select Case If(groupKey Is Nothing, 1, CInt(groupKey))
                Case 0
                    objTitle = "OK"
                Case Else
                    objTitle = "NO"
            End Select

            Return objTitle

        End Function


        ''' <summary>
        ''' Keys on the date part only, so schede from the same day share a group whatever their
        ''' time; a null or MinValue date, or a row that is not a DataRowView, keys to
        ''' Date.MinValue, which gathers all undated rows in one group.
        ''' </summary>
        Private Function colDate_GroupKeyGetter(rowObject As Object) As Object
            Dim groupKey As Date = Date.MinValue

            If rowObject IsNot Nothing AndAlso TypeOf rowObject Is DataRowView Then
                Dim dr As DataRow = CType(rowObject, DataRowView).Row
                Dim dt As Date = If(dr.IsNull("SchedaDtScheda"), Date.MinValue, CDate(dr("SchedaDtScheda")))
                If dt <> Date.MinValue Then groupKey = New Date(dt.Year, dt.Month, dt.Day)
            End If

            ' Ritorniamo la chiave stessa del gruppo...
            Return groupKey
        End Function

        ''' <summary>
        ''' Undated rows, keyed to Date.MinValue, and any key that is not a Date get the title
        ''' "n.d."; other keys show as a current-culture short date.
        ''' </summary>
        Private Function colDate_GroupKeyToTitleConverter(groupKey As Object) As String

            Dim objTitle As String = "n.d."

            If groupKey IsNot Nothing AndAlso TypeOf groupKey Is Date Then
                Dim dt As Date = CDate(groupKey)
                If dt <> Date.MinValue Then objTitle = dt.ToShortDateString
            End If

            Return objTitle

        End Function

#End Region

    End Class

End Namespace
