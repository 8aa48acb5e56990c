' Defines two node types for an Aga.Controls tree. NodeMacchina is filled from a DataRow or
' DbDataReader through Sync, which builds its display text and its icon key from its type and
' state. When flLinea is set, it keeps a NodeComponenti child, and AddChild and InsertChild route
' plain component nodes into that child. It also parses its SchemaFT XML on demand into a cached
' map that every Sync clears, and it builds its FascicoloTecnico ordered model on first use.
' NodeOrdered belongs to an ordered model: its NodoSX and NodoDX values decide IsLeaf, its text
' comes from CI and Titolo, and it notifies its BaseOrderedTreeModel through its parent's path.
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Commons.Base
Imports Jallavik.Framework.Commons.DbManager
Imports Jallavik.Framework.Commons.TreeModels.BaseModels
Imports Aga.Controls.Tree

Namespace UI.Tree
    <BaseNodeInfo("Macchina", "Progetto")>
    <BaseNodeInfo("Macchina", "ListaComponenti")>
    Public Class NodeMacchina
        Inherits BaseNode

        ''' <summary>
        ''' Selects the three-character prefix IconState uses: Macchina gives "Ma0", Linea gives
        ''' "Ma1" and Componente gives "Ma2".
        ''' </summary>
        Protected Enum enTipologiaMacchina
            Macchina = 0
            Linea = 1
            Componente = 2
        End Enum

#Region "PROPERTIES"

        ''' <summary>
        ''' Starts as Macchina, and nothing in this class assigns it afterwards; only IconState
        ''' reads it here.
        ''' </summary>
        Private iTipologiaMacchina As enTipologiaMacchina = enTipologiaMacchina.Macchina

        Protected Overridable Property TipologiaMacchina() As enTipologiaMacchina
            Get
                Return iTipologiaMacchina
            End Get
            Set(ByVal value As enTipologiaMacchina)
                iTipologiaMacchina = value
            End Set
        End Property

        ''' <summary>
        ''' "ZZZ" matches the fallback suffix in IconState, so a node that has not been synced yet
        ''' shows the default icon.
        ''' </summary>
        Private sStato As String = "ZZZ"
        Public Property Stato() As String
            Get
                Return sStato
            End Get
            Set(ByVal value As String)
                sStato = value
            End Set
        End Property

        Private boLinea As Boolean = False
        ''' <summary>
        ''' Setting it to True creates the NodeComponenti child only once, so setting True again has
        ''' no effect. Setting it to False removes that child from Nodes and clears the field, and
        ''' after that AddChild and InsertChild stop redirecting component nodes.
        ''' </summary>
        Public Property flLinea() As Boolean
            Get
                Return boLinea
            End Get
            Set(ByVal value As Boolean)
                boLinea = value

                If boLinea Then
                    If nComponenti Is Nothing Then
                        ' The components node takes this machine's GUID and Model, so it lives in
                        ' the same tree model as its owner.
                        nComponenti = New NodeComponenti(Me.GUID)
                        nComponenti.Model = Me.Model

                        ' Calls MyBase.AddChild so that the AddChild override, which may route
                        ' into nComponenti, is bypassed.
                        MyBase.AddChild(nComponenti)
                    End If
                Else
                    If Not ListaComponenti Is Nothing Then
                        Me.Nodes.Remove(Me.ListaComponenti)
                        nComponenti = Nothing
                    End If
                End If
            End Set
        End Property

        Private sCI As String = String.Empty
        Public ReadOnly Property CI() As String
            Get
                Return sCI
            End Get
        End Property

        Private sTipo As String = String.Empty
        Public ReadOnly Property Tipo() As String
            Get
                Return sTipo
            End Get
        End Property

        Private sMatricola As String = String.Empty
        Public ReadOnly Property Matricola() As String
            Get
                Return sMatricola
            End Get
        End Property

        Private sRevisione As String = String.Empty
        Public ReadOnly Property Revisione() As String
            Get
                Return sRevisione
            End Get
        End Property

        Private sSchemaFT As String = String.Empty
        Public ReadOnly Property SchemaFT() As String
            Get
                Return sSchemaFT
            End Get
        End Property

        ''' <summary>
        ''' Composes the display label from CI, then adds Tipo in quotes unless CI already ends with
        ''' it, then adds Matricola in parentheses only if it has more than one character, then adds
        ''' " rev. " and Revisione. For example, CI "M100", Tipo "XL", Matricola "12" and Revisione
        ''' "B" give M100 "XL" (12) rev. B. An empty CI returns empty and ignores the other parts.
        ''' </summary>
        Public ReadOnly Property CIds() As String
            Get
                Dim sTemp As String = Me.CI

                If Not String.IsNullOrEmpty(sTemp) Then
                    If Not String.IsNullOrEmpty(Me.Tipo) AndAlso Not Me.CI.EndsWith(Me.Tipo) Then
                        sTemp = sTemp & " """ & Me.Tipo & """"
                    End If

                    If Not String.IsNullOrEmpty(Me.Matricola) AndAlso Me.Matricola.Length > 1 Then
                        sTemp = sTemp & " (" & Me.Matricola & ")"
                    End If

                    If Not String.IsNullOrEmpty(Me.Revisione) Then
                        sTemp = sTemp & " rev. " & Me.Revisione
                    End If
                End If

                Return sTemp
            End Get
        End Property

        Private nComponenti As NodeComponenti = Nothing
        Public ReadOnly Property ListaComponenti() As NodeComponenti
            Get
                Return nComponenti
            End Get
        End Property

        Private mFascicoloTecnico As BaseOrderedTreeModel = Nothing
        ''' <summary>
        ''' Created on first access with the name "FascicoloTecnico" and this node as its owner,
        ''' then reused on later calls. ParentColumn is set to "GUIDP_Macchina".
        ''' </summary>
        Public ReadOnly Property FascicoloTecnico As BaseOrderedTreeModel
            Get
                If mFascicoloTecnico Is Nothing Then
                    mFascicoloTecnico = New BaseOrderedTreeModel("FascicoloTecnico", Me)
                    Dim m As BaseTreeModel = CType(Me.Model, BaseTreeModel)
                    mFascicoloTecnico.ParentColumn = "GUIDP_Macchina"
                End If

                Return mFascicoloTecnico
            End Get
        End Property

        Private dicSelectedSchemaFT As Dictionary(Of Integer, String) = Nothing
        ''' <summary>
        ''' Parses the SchemaFT XML into a DataSet, preferring table MacchinaDomanda02 over
        ''' MacchinaDomanda01. It keeps the rows whose Check is 1 or -1, in ascending ID order, and
        ''' maps each ID to its Tipo. The result is cached until the next Sync. When no table or no
        ''' row matches, the cache stays Nothing, so the next call parses again. When SchemaFT is
        ''' empty, the method returns Nothing.
        ''' </summary>
        Public Function GetSelectedSchemaFT() As Dictionary(Of Integer, String)
            Try
                If dicSelectedSchemaFT Is Nothing AndAlso Not String.IsNullOrEmpty(sSchemaFT) Then
                    Dim ds As New DataSet
                    Dim dt As DataTable = Nothing

                    Using sr As New StringReader(sSchemaFT)
                        ds.ReadXml(sr, XmlReadMode.Auto)
                    End Using

                    If ds.Tables.Contains("MacchinaDomanda02") Then
                        dt = ds.Tables("MacchinaDomanda02")
                    ElseIf ds.Tables.Contains("MacchinaDomanda01") Then
                        dt = ds.Tables("MacchinaDomanda01")
                    End If

                    If Not dt Is Nothing Then
                        Dim arrRows() As DataRow = dt.Select(" (Check = 1) OR (Check = -1) ", " ID ASC ")

                        If Not arrRows Is Nothing AndAlso arrRows.Length > 0 Then
                            dicSelectedSchemaFT = New Dictionary(Of Integer, String)

                            For Each r As DataRow In arrRows
                                ' Dictionary.Add throws on a repeated ID. The Catch then logs the
                                ' error and the method returns Nothing instead of a partial map.
                                dicSelectedSchemaFT.Add(CInt(r("ID")), CStr(r("Tipo")))
                            Next

                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any failure, such as malformed XML or a missing ID or Tipo column, leaves no
                ' cache and is only logged.
                dicSelectedSchemaFT = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return dicSelectedSchemaFT
        End Function

        ''' <summary>
        ''' Passes every new model on to the components child, so both nodes always report the same
        ''' model.
        ''' </summary>
        Public Overrides Property Model() As Aga.Controls.Tree.ITreeModel
            Get
                Return MyBase.Model
            End Get
            Set(ByVal value As Aga.Controls.Tree.ITreeModel)
                MyBase.Model = value

                If Not Me.nComponenti Is Nothing Then
                    Me.nComponenti.Model = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Builds the icon key from a type prefix and the state. Only DEL, INU, TER and BLO keep
        ''' their state. Any other state, including the default "ZZZ", falls back to the prefix plus
        ''' "ZZZ". For example, a line in state "ter" gives "Ma1TER", and a machine in state "ok"
        ''' gives "Ma0ZZZ".
        ''' </summary>
        Public Overrides ReadOnly Property IconState() As String
            Get
                Dim strType As String = String.Empty

                Select Case TipologiaMacchina
                    Case enTipologiaMacchina.Linea
                        strType = "Ma1"
                    Case enTipologiaMacchina.Componente
                        strType = "Ma2"
                    Case Else
                        strType = "Ma0"
                End Select

                Select Case Me.Stato.ToUpperInvariant()
                    Case "DEL", "INU", "TER", "BLO"
                        Return strType & Me.Stato.ToUpperInvariant()
                    Case Else
                        Return strType & "ZZZ"
                End Select
            End Get
        End Property

#End Region

#Region "OVERRIDES"

        Public Overrides ReadOnly Property GroupName() As String
            Get
                Return "Macchina"
            End Get
        End Property

        Public Overrides Sub AddChild(nChild As BaseNode)
            ' Only a child whose icon key is exactly "Ma2ZZZ" goes under nComponenti, meaning a
            ' component node with no special state. A component in state DEL, INU, TER or BLO, and
            ' any child added while flLinea is False, stays directly under the machine.
            If nChild.IconState = "Ma2ZZZ" And Not Me.nComponenti Is Nothing Then
                Me.nComponenti.AddChild(nChild)
            Else
                MyBase.AddChild(nChild)
            End If
        End Sub

        Public Overrides Sub InsertChild(iIndex As Integer, nChild As BaseNode)
            ' Uses the same routing as AddChild. When the child is redirected, iIndex is applied
            ' to the components node's children, not to the machine's own.
            If nChild.IconState = "Ma2ZZZ" And Not Me.nComponenti Is Nothing Then
                Me.nComponenti.InsertChild(iIndex, nChild)
            Else
                MyBase.InsertChild(iIndex, nChild)
            End If
        End Sub

        ''' <summary>
        ''' Returns False and changes nothing when row is Nothing. CI, Tipo, Matricola and Revisione
        ''' are trimmed, and null optional columns become empty. The CI, Tipo, Matricola, Revisione,
        ''' Stato, TipoProdotto and SchemaFT columns must all exist in the row's table.
        ''' </summary>
        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            If Not row Is Nothing Then
                Me.sCI = row("CI").ToString().Trim()
                Me.sTipo = If(row.IsNull("Tipo"), String.Empty, row("Tipo").ToString().Trim())
                Me.sMatricola = If(row.IsNull("Matricola"), String.Empty, row("Matricola").ToString().Trim())
                Me.sRevisione = If(row.IsNull("Revisione"), String.Empty, row("Revisione").ToString().Trim())
                Me.Stato = row("Stato").ToString()

                ' CIds is recomputed from the fields just assigned, so it must come after them.
                ' Text is assigned only when the label actually differs.
                If Me.CIds <> Me.Text Then Me.Text = Me.CIds

                ' MoreData takes TipoProdotto first, then Tipo, and is otherwise empty.
                If Not row.IsNull("TipoProdotto") Then
                    Me.MoreData = row("TipoProdotto").ToString()
                ElseIf Not String.IsNullOrEmpty(Me.Tipo) Then
                    Me.MoreData = Me.Tipo
                Else
                    Me.MoreData = String.Empty
                End If

                Me.sSchemaFT = If(row.IsNull("SchemaFT"), String.Empty, row("SchemaFT").ToString().Trim())
                ' Clears the cached selection so that the next GetSelectedSchemaFT call reparses
                ' the new SchemaFT.
                dicSelectedSchemaFT = Nothing
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Mirrors the DataRow overload with two differences: it does not trim CI or the other text
        ''' values, and it also loads dtUltimaModifica from dtModifica, using Date.MinValue when
        ''' that value is null.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If Not rdr Is Nothing Then
                Me.sCI = rdr("CI").ToString()
                Me.sTipo = NotNull(rdr("Tipo"), String.Empty)
                Me.sMatricola = NotNull(rdr("Matricola"), String.Empty)
                Me.sRevisione = NotNull(rdr("Revisione"), String.Empty)
                Me.Stato = rdr("Stato").ToString()

                If Me.CIds <> Me.Text Then Me.Text = Me.CIds

                If Not [IsNull](rdr("TipoProdotto")) Then
                    Me.MoreData = rdr("TipoProdotto").ToString()
                ElseIf Not String.IsNullOrEmpty(Me.Tipo) Then
                    Me.MoreData = Me.Tipo
                Else
                    Me.MoreData = String.Empty
                End If

                Me.sSchemaFT = NotNull(rdr("SchemaFT"), String.Empty)
                dicSelectedSchemaFT = Nothing
                Me.dtUltimaModifica = NotNull(rdr("dtModifica"), Date.MinValue)
                Return True
            End If

            Return False
        End Function


        ''' <summary>
        ''' Requires the base check to pass and GUIDP_Progetto to differ between its Current and
        ''' Original versions. The row therefore needs an Original version; for a row in the Added
        ''' state, ADO.NET raises an exception when that version is read.
        ''' </summary>
        Public Overrides Function CheckRowVersion(row As System.Data.DataRow) As Boolean
            Return MyBase.CheckRowVersion(row) _
                AndAlso row("GUIDP_Progetto", DataRowVersion.Current) <> row("GUIDP_Progetto", DataRowVersion.Original)
        End Function

#End Region

#Region "NEW"

        ''' <summary>
        ''' The CI is passed to the base constructor as the initial text, and it is also stored as
        ''' sCI, so CIds equals that CI until the first Sync fills in Tipo, Matricola and Revisione.
        ''' </summary>
        Public Sub New(ByVal sCINew As String, ByVal gGUIDNew As Guid)
            MyBase.New(sCINew)
            Me.sCI = sCINew
            Me.GUID = gGUIDNew
        End Sub

        ''' <summary>
        ''' Produces a node with an empty CI and Guid.Empty, intended to be filled later by Sync.
        ''' </summary>
        Public Sub New()
            Me.New(String.Empty, Guid.Empty)
        End Sub

#End Region

    End Class

    Public Class NodeOrdered
        Inherits BaseNode

        Private iNodoSX As Integer = 0
        Public Property NodoSX() As Integer
            Get
                Return iNodoSX
            End Get
            Set(ByVal value As Integer)
                iNodoSX = value
            End Set
        End Property

        Private iNodoDX As Integer = 0
        Public Property NodoDX() As Integer
            Get
                Return iNodoDX
            End Get
            Set(ByVal value As Integer)
                iNodoDX = value
            End Set
        End Property

        Private iDepth As Integer = 0
        Public Property Depth() As Integer
            Get
                Return iDepth
            End Get
            Set(ByVal value As Integer)
                iDepth = value
            End Set
        End Property

        ''' <summary>
        ''' A node with both values at zero or below counts as a leaf. Otherwise "/" divides as
        ''' Double, so for example NodoSX 3 and NodoDX 4 give (4-3-1)/2 = 0, a leaf. NodoSX 3 and
        ''' NodoDX 5 give 0.5, and NodoSX 3 and NodoDX 8 give 2, neither of them a leaf. NodoDX at
        ''' or below NodoSX also counts as a leaf.
        ''' </summary>
        Public Overrides ReadOnly Property IsLeaf() As Boolean
            Get
                If Me.NodoDX <= 0 And Me.NodoSX <= 0 Then
                    Return True
                Else
                    Return (Me.NodoDX <= Me.NodoSX) OrElse ((Me.NodoDX - Me.NodoSX - 1) / 2) <= 0
                End If
            End Get
        End Property

        Private sTitolo As String = String.Empty
        Public Overridable Property Titolo() As String
            Get
                Return sTitolo
            End Get
            Set(ByVal value As String)
                sTitolo = value
            End Set
        End Property

        Private sCI As String = String.Empty
        Public Overridable Property CI() As String
            Get
                Return sCI
            End Get
            Set(ByVal value As String)
                sCI = value
            End Set
        End Property

        Private sStato As String = "ZZZ"
        Public Overridable Property Stato() As String
            Get
                Return sStato
            End Get
            Set(ByVal value As String)
                sStato = value
            End Set
        End Property

        ''' <summary>
        ''' Joins CI and Titolo with " - " when both are present; otherwise it uses whichever one is
        ''' present. For example, CI "1.2" and Titolo "Safety" give "1.2 - Safety", and an empty CI
        ''' gives just "Safety".
        ''' </summary>
        Protected Overridable Function proGetText() As String
            Dim sText As String = Me.CI

            If Not String.IsNullOrEmpty(Me.CI) AndAlso Not String.IsNullOrEmpty(Me.Titolo) Then
                sText = Me.CI & " - " & Me.Titolo
            ElseIf String.IsNullOrEmpty(Me.CI) Then
                sText = Me.Titolo
            End If

            Return sText
        End Function

        ''' <summary>
        ''' Defaults that derived node types can override: every NodeOrdered is a capitolo and not a
        ''' sistema unless a subclass says otherwise.
        ''' </summary>
        Public Overridable Overloads ReadOnly Property IsCapitolo() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property IsSistema() As Boolean
            Get
                Return False
            End Get
        End Property

        Private sGroupName As String = String.Empty
        ''' <summary>
        ''' Holds the row's Tipo value, which is set by Sync and by the constructors rather than
        ''' being fixed per class.
        ''' </summary>
        Public Overrides ReadOnly Property GroupName() As String
            Get
                Return sGroupName
            End Get
        End Property

        Private _guidroot As Guid = Guid.Empty
        ''' <summary>
        ''' The root GUID is cached once it is found to be non-empty. While the model is not a
        ''' BaseOrderedTreeModel, the property returns Guid.Empty and checks again on the next read.
        ''' </summary>
        Public Overrides ReadOnly Property GUIDRoot() As Guid
            Get
                If _guidroot = Guid.Empty AndAlso TypeOf Me.Model Is BaseOrderedTreeModel Then
                    Dim omod As BaseOrderedTreeModel = CType(Me.Model, BaseOrderedTreeModel)
                    _guidroot = omod.Root.GUID
                End If

                Return _guidroot
            End Get
        End Property

        Protected Overrides Sub NotifyModel()
            ' FindModel must return a BaseOrderedTreeModel or Nothing, because any other model
            ' type makes this CType throw.
            Dim omod As BaseOrderedTreeModel = CType(Me.FindModel(), BaseOrderedTreeModel)

            ' Without a model, a parent or a resolvable parent path, the node silently raises no
            ' event. Otherwise the model receives a NodesChanged event for this node at its index
            ' under the parent.
            If Not omod Is Nothing AndAlso Not Me.Parent Is Nothing Then
                Dim tp As TreePath = omod.GetPath(Me.Parent, True)

                If Not tp Is Nothing Then
                    omod.OnNodesChanged(New TreeModelEventArgs(tp, New Integer() {Me.Index}, New Object() {Me}))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike the reader overload, each column here is optional: a missing or null column
        ''' resets its field to empty, zero or Guid.Empty. Depth, Stato and dtUltimaModifica are
        ''' left untouched.
        ''' </summary>
        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            If Not row Is Nothing Then
                If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
                    Me.CI = row("CI").ToString()
                Else
                    Me.CI = String.Empty
                End If

                If row.Table.Columns.Contains("Titolo") AndAlso Not row.IsNull("Titolo") Then
                    Me.Titolo = row("Titolo").ToString()
                Else
                    Me.Titolo = String.Empty
                End If

                If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
                    Me.GUID = CType(row("GUID"), Guid)
                Else
                    Me.GUID = Guid.Empty
                End If

                If row.Table.Columns.Contains("NodoSX") AndAlso Not row.IsNull("NodoSX") Then
                    ' DirectCast needs the boxed value to be an Integer exactly, so a column that
                    ' returns Long or Short throws here.
                    Me.NodoSX = DirectCast(row("NodoSX"), Integer)
                Else
                    Me.NodoSX = 0
                End If

                If row.Table.Columns.Contains("NodoDX") AndAlso Not row.IsNull("NodoDX") Then
                    Me.NodoDX = DirectCast(row("NodoDX"), Integer)
                Else
                    Me.NodoDX = 0
                End If

                If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
                    sGroupName = row("Tipo").ToString()
                Else
                    sGroupName = String.Empty
                End If

                ' Text is rebuilt last, after CI and Titolo have been refreshed.
                Me.Text = Me.proGetText()

                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Every column read here must exist in the reader, and null values fall back to defaults
        ''' through NotNull. NodoSX and NodoDX must come back as boxed Integer for DirectCast to
        ''' succeed.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If Not rdr Is Nothing Then
                Me.CI = NotNull(rdr("CI"), String.Empty).ToString()
                Me.Titolo = NotNull(rdr("Titolo"), String.Empty).ToString()
                Me.GUID = CType(NotNull(rdr("GUID"), Guid.Empty), Guid)
                Me.NodoSX = DirectCast(NotNull(rdr("NodoSX"), 0), Integer)
                Me.NodoDX = DirectCast(NotNull(rdr("NodoDX"), 0), Integer)
                sGroupName = NotNull(rdr("Tipo"), String.Empty).ToString()
                Me.Text = Me.proGetText()

                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Text is derived from sci and stitolo through proGetText instead of being passed to the
        ''' base constructor, which receives an empty string.
        ''' </summary>
        Public Sub New(ByVal sci As String, ByVal stitolo As String, ByVal inodosx As Integer, ByVal inododx As Integer, ByVal stipo As String, ByVal gguid As Guid)
            MyBase.New(String.Empty)
            Me.CI = sci
            Me.Titolo = stitolo
            Me.NodoSX = inodosx
            Me.NodoDX = inododx
            Me.sGroupName = stipo
            Me.GUID = gguid
            Me.Text = Me.proGetText()
        End Sub

        Public Sub New()
            Me.New(String.Empty, String.Empty, 0, 0, String.Empty, Guid.Empty)
        End Sub

        ''' <summary>
        ''' Applies the same column-tolerant defaults as Sync(DataRow), but at construction time.
        ''' </summary>
        Public Sub New(row As System.Data.DataRow)
            MyBase.New(String.Empty)

            If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
                Me.CI = row("CI").ToString()
            Else
                Me.CI = String.Empty
            End If

            If row.Table.Columns.Contains("Titolo") AndAlso Not row.IsNull("Titolo") Then
                Me.Titolo = row("Titolo").ToString()
            Else
                Me.Titolo = String.Empty
            End If

            If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
                Me.GUID = CType(row("GUID"), Guid)
            Else
                Me.GUID = Guid.Empty
            End If

            If row.Table.Columns.Contains("NodoSX") AndAlso Not row.IsNull("NodoSX") Then
                Me.NodoSX = DirectCast(row("NodoSX"), Integer)
            Else
                Me.NodoSX = 0
            End If

            If row.Table.Columns.Contains("NodoDX") AndAlso Not row.IsNull("NodoDX") Then
                Me.NodoDX = DirectCast(row("NodoDX"), Integer)
            Else
                Me.NodoDX = 0
            End If

            If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
                Me.sGroupName = row("Tipo").ToString()
            Else
                Me.sGroupName = String.Empty
            End If

            Me.Text = Me.proGetText()
        End Sub

        ''' <summary>
        ''' Only this constructor reads dtModifica and depth. Sync(DbDataReader) refreshes neither
        ''' value, so Depth keeps whatever value the constructor loaded.
        ''' </summary>
        Public Sub New(rdr As System.Data.Common.DbDataReader)
            MyBase.New(String.Empty)
            Me.CI = NotNull(rdr("CI"), String.Empty).ToString()
            Me.Titolo = NotNull(rdr("Titolo"), String.Empty).ToString()
            Me.GUID = CType(NotNull(rdr("GUID"), Guid.Empty), Guid)
            Me.NodoSX = DirectCast(NotNull(rdr("NodoSX"), 0), Integer)
            Me.NodoDX = DirectCast(NotNull(rdr("NodoDX"), 0), Integer)
            sGroupName = NotNull(rdr("Tipo"), String.Empty).ToString()
            Me.dtUltimaModifica = NotNull(rdr("dtModifica"), Date.MinValue)
            Me.iDepth = DirectCast(NotNull(rdr("depth"), 0), Integer)
            Me.Text = Me.proGetText()
        End Sub

    End Class

End Namespace
