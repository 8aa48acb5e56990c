' Provides two tree node types that load themselves from a DataRow or a DbDataReader through Sync.
' NodeMacchina turns a machine record into display text, an icon key and a kind (Macchina, Linea
' or Componente). When the record is a line, it keeps a ListaComponenti child, and AddChild and
' InsertChild move component children into it. It also lazily reads its SchemaFT XML into a list
' of selected process types and lazily builds an ordered model for its FascicoloTecnico.
' NodeOrdered places a node by its NodoSX/NodoDX bounds, compares nodes by NodoSX, lets the model
' take part in check-state reads and writes, and formats numbers as letters, Roman numerals or
' Latin numeral adverbs.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Datasets

Namespace UI.Tree.Nodes

    <BaseNodeInfo("Macchina", "Progetto")>
    <BaseNodeInfo("Macchina", "ListaComponenti")>
    Public Class NodeMacchina
        Inherits BaseNode

#Region "Public Types"

        ''' <summary>
        ''' Kind of machine record, chosen in Sync from flLinea and GUIDP_Macchina; IconState maps
        ''' Linea to the "Ma1" prefix, Componente to "Ma2" and anything else to "Ma0".
        ''' </summary>
        Public Enum enTipologiaMacchina
            Macchina
            Linea
            Componente
        End Enum

#End Region

#Region "Private Members"

        Private sStato As String

        Private boLinea As Boolean

        Private sCI As String
        Private sTipo As String
        Private sMatricola As String
        Private sRevisione As String
        Private sSchemaFT As String

        Private gGUIDDirettiva As Guid

        ''' <summary>
        ''' Holds the ListaComponenti child node, which exists only while flLinea is True; the
        ''' flLinea setter creates and removes it, and child routing and the Model setter read it
        ''' through ListaComponenti.
        ''' </summary>
        Private nComponenti As NodeComponenti

        ''' <summary>
        ''' Created on first read of FascicoloTecnico and reused afterwards.
        ''' </summary>
        Private mFascicoloTecnico As BaseOrderedTreeModel

        Private iTipologiaMacchina As enTipologiaMacchina

        ''' <summary>
        ''' Cached result of GetSelectedProcessoMarcatura; both Sync overloads set it back to
        ''' Nothing so that the next call parses the new SchemaFT again.
        ''' </summary>
        Private lisSelectedProcessoMarcatura As List(Of String)

#End Region

#Region "Public Members"

        Public Property Stato As String
            Get
                Return Me.sStato
            End Get
            Set(ByVal value As String)
                Me.sStato = value
            End Set
        End Property

        Public Property flLinea As Boolean
            Get
                Return Me.boLinea
            End Get
            Set(ByVal value As Boolean)
                Me.boLinea = value

                ' Turning the flag on creates the child only once, so setting True twice does not
                ' add a second ListaComponenti. The child gets this node's GUID and shares this
                ' node's model. It is added through the base AddChild, so the routing in this
                ' class's AddChild does not apply to it.
                If Me.boLinea Then
                    'deve avere un nodo fittizio ListaComponenti
                    If Me.nComponenti Is Nothing Then
                        Me.nComponenti = New NodeComponenti(Me.GUID)
                        Me.nComponenti.Model = Me.Model
                        MyBase.AddChild(Me.nComponenti)
                    End If
                Else
                    'non deve avere un nodo fittizio ListaComponenti
                    If Me.ListaComponenti IsNot Nothing Then
                        ' Turning the flag off takes the child out of Nodes and drops the
                        ' reference, so later component children stay directly under this node.
                        Me.Nodes.Remove(Me.ListaComponenti)
                        Me.nComponenti = Nothing
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property CI As String
            Get
                Return sCI
            End Get
        End Property

        Public ReadOnly Property Tipo As String
            Get
                Return sTipo
            End Get
        End Property

        Public ReadOnly Property Matricola As String
            Get
                Return sMatricola
            End Get
        End Property

        Public ReadOnly Property Revisione As String
            Get
                Return sRevisione
            End Get
        End Property

        Public ReadOnly Property SchemaFT As String
            Get
                Return sSchemaFT
            End Get
        End Property

        ''' <summary>
        ''' Builds the display text from CI, Tipo, Matricola and Revisione. For example, CI "M01",
        ''' Tipo "Pressa", Matricola "123" and Revisione "2" give M01 "Pressa" (123) rev. 2. When CI
        ''' is empty, CI is returned unchanged and the other parts are ignored.
        ''' </summary>
        Public ReadOnly Property CIds As String
            Get
                Dim sRet As String = CI

                If Not String.IsNullOrEmpty(sRet) Then

                    If Not String.IsNullOrEmpty(Tipo) Then
                        ' Tipo is not repeated when CI already ends with it, so CI "M01 Pressa"
                        ' with Tipo "Pressa" stays "M01 Pressa".
                        If Not CI.EndsWith(Tipo) Then
                            sRet &= " " & """" & Tipo & """"
                        End If
                    End If

                    If Not String.IsNullOrEmpty(Matricola) Then
                        ' A Matricola of a single character is left out of the text.
                        If Matricola.Length > 1 Then
                            sRet &= " (" & Matricola & ")"
                        End If
                    End If

                    If Not String.IsNullOrEmpty(Revisione) Then
                        sRet &= " rev. " & Revisione
                    End If

                End If

                Return sRet
            End Get
        End Property

        Public ReadOnly Property GUIDDirettiva As Guid
            Get
                Return Me.gGUIDDirettiva
            End Get
        End Property

        Public ReadOnly Property ListaComponenti As NodeComponenti
            Get
                Return Me.nComponenti
            End Get
        End Property

        Public ReadOnly Property FascicoloTecnico() As BaseOrderedTreeModel
            Get
                ' ParentColumn is set only when the model is first created, and the same instance
                ' is returned on every later read.
                If Me.mFascicoloTecnico Is Nothing Then
                    Me.mFascicoloTecnico = New BaseOrderedTreeModel("FascicoloTecnico", Me)
                    Dim mMac As BaseTreeModel = Me.Model
                    Me.mFascicoloTecnico.ParentColumn = "GUIDP_Macchina"
                End If

                Return Me.mFascicoloTecnico
            End Get
        End Property

        ''' <summary>
        ''' Only Sync in this class, or a subclass, can change the kind, because the setter is
        ''' protected.
        ''' </summary>
        Public Overridable Property TipologiaMacchina As enTipologiaMacchina
            Get
                Return Me.iTipologiaMacchina
            End Get

            Protected Set(ByVal value As enTipologiaMacchina)
                Me.iTipologiaMacchina = value
            End Set
        End Property

        Public Overrides Property Model As Aga.Controls.Tree.ITreeModel
            Get
                Return MyBase.Model
            End Get
            Set(ByVal value As Aga.Controls.Tree.ITreeModel)
                ' The model is passed on to the ListaComponenti child so that both nodes belong to
                ' the same model.
                MyBase.Model = value
                If Not Me.ListaComponenti Is Nothing Then
                    Me.ListaComponenti.Model = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property IconState As String
            Get
                Dim sRet As String
                Dim sIconTipo As String = String.Empty

                Select Case Me.TipologiaMacchina
                    Case NodeMacchina.enTipologiaMacchina.Linea
                        sIconTipo = "Ma1"
                    Case NodeMacchina.enTipologiaMacchina.Componente
                        sIconTipo = "Ma2"
                    Case Else
                        sIconTipo = "Ma0"
                End Select

                ' Only BLO, DEL, INU and TER, in any case, get their own suffix, e.g. a Linea with
                ' Stato "del" gives "Ma1DEL". Every other state gets "ZZZ" after the prefix.
                ' Stato must not be Nothing here.
                Select Case Me.Stato.ToUpperInvariant
                    Case "BLO", "DEL", "INU", "TER"
                        sRet = sIconTipo & Me.Stato.ToUpperInvariant
                    Case Else
                        sRet = sIconTipo & "ZZZ"
                End Select

                Return sRet
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName As String
            Get
                Return "Macchina"
            End Get
        End Property

        Public Overrides ReadOnly Property SupportedEditOperations As Framework.UI.Menu.enEditMenuState
            Get
                Return CType(1840, Framework.UI.Menu.enEditMenuState)
            End Get
        End Property

        ''' <summary>
        ''' Returns the distinct, non-empty Tipo values of the checked rows in SchemaFT, in
        ''' ascending ID order. The result is computed once and cached until the next Sync. For
        ''' example, rows (ID 2, Tipo "A", Check 1), (ID 1, "B", -1), (ID 3, "A", 0) and (ID 4, "B",
        ''' 1) give ["B", "A"]: ID 3 fails the filter, and ID 4 repeats "B". Nothing is returned
        ''' when SchemaFT is empty, no known table is present or no row matches. The cache stays
        ''' Nothing in those cases, so every call parses the XML again.
        ''' </summary>
        Public Function GetSelectedProcessoMarcatura() As List(Of String)
            Try
                If Me.lisSelectedProcessoMarcatura Is Nothing Then
                    If Not String.IsNullOrEmpty(Me.sSchemaFT) Then
                        'xml to dataset
                        Dim ds As New DataSet
                        Dim tbl As DataTable = Nothing
                        Dim sFilter As String = String.Empty

                        Using strReader As New System.IO.StringReader(Me.sSchemaFT)
                            ' The XML is read with DTD processing prohibited and no resolver, and
                            ' ReadXml with XmlReadMode.Auto infers the tables from the text.
                            Using xmlRdr As System.Xml.XmlReader = System.Xml.XmlReader.Create(strReader, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing})
                                ds.ReadXml(xmlRdr, System.Data.XmlReadMode.Auto)
                            End Using
                        End Using

                        'scelta tabella in base al tipo
                        If ds.Tables.Contains("TipoSchemaProcessoRegMac2023") Then
                            tbl = ds.Tables("TipoSchemaProcessoRegMac2023")
                            sFilter = " (Check = 1) OR (Check = -1) "
                        ElseIf ds.Tables.Contains("TipoSchemaProcesso") Then
                            tbl = ds.Tables("TipoSchemaProcesso")
                            sFilter = " (Check = 1) OR (Check = -1) "
                        ElseIf ds.Tables.Contains("MacchinaDomanda02") Then
                            tbl = ds.Tables("MacchinaDomanda02")
                            sFilter = " (Check = 1) OR (Check = -1) "
                        ElseIf ds.Tables.Contains("MacchinaDomanda01") Then
                            tbl = ds.Tables("MacchinaDomanda01")
                            sFilter = " (Check = 1) OR (Check = -1) "
                        End If

                        ' A chosen table that lacks the Check, ID or Tipo column makes Select or
                        ' the row lookup throw, and the catch below logs the error and returns
                        ' Nothing.
                        If tbl IsNot Nothing Then
                            'selezione in base all'ID (ordine naturale di inserimento)

                            Dim rowsbound() As DataRow = tbl.Select(sFilter, " ID ASC ")

                            If Not rowsbound Is Nothing AndAlso rowsbound.Length > 0 Then
                                Dim sTemp As String

                                Me.lisSelectedProcessoMarcatura = New List(Of String)(rowsbound.Length)

                                For Each row As DataRow In rowsbound
                                    sTemp = If(row.IsNull("Tipo"), String.Empty, row("Tipo").ToString)

                                    If Not String.IsNullOrEmpty(sTemp) AndAlso Not Me.lisSelectedProcessoMarcatura.Contains(sTemp) Then
                                        Me.lisSelectedProcessoMarcatura.Add(sTemp)
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any parse or lookup error leaves the cache empty and is logged, so callers get
                ' Nothing rather than an exception.
                Me.lisSelectedProcessoMarcatura = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return Me.lisSelectedProcessoMarcatura
        End Function

        ''' <summary>
        ''' A child whose IconState is "Ma2ZZZ", meaning a Componente whose state is none of BLO,
        ''' DEL, INU or TER, goes under ListaComponenti when that node exists. A component with
        ''' Stato "DEL" gives "Ma2DEL" and stays a direct child of this node.
        ''' </summary>
        Public Overrides Sub AddChild(nChild As BaseNode)
            If nChild.IconState = "Ma2ZZZ" And Not Me.ListaComponenti Is Nothing Then
                Me.ListaComponenti.AddChild(nChild)
            Else
                MyBase.AddChild(nChild)
            End If
        End Sub

        ''' <summary>
        ''' Same routing as AddChild, always passing False as the third argument of InsertChild;
        ''' iIndex is used as given in whichever parent receives the child.
        ''' </summary>
        Public Overrides Sub InsertChild(iIndex As Integer, nChild As BaseNode)
            If nChild.IconState = "Ma2ZZZ" And Not Me.ListaComponenti Is Nothing Then
                Me.ListaComponenti.InsertChild(iIndex, nChild, False)
            Else
                MyBase.InsertChild(iIndex, nChild, False)
            End If
        End Sub

        ''' <summary>
        ''' Same routing as AddChild, passing boFasterUnsafer through unchanged to whichever parent
        ''' receives the child.
        ''' </summary>
        Public Overrides Sub InsertChild(iIndex As Integer, nChild As BaseNode, boFasterUnsafer As Boolean)
            If nChild.IconState = "Ma2ZZZ" And Not Me.ListaComponenti Is Nothing Then
                Me.ListaComponenti.InsertChild(iIndex, nChild, boFasterUnsafer)
            Else
                MyBase.InsertChild(iIndex, nChild, boFasterUnsafer)
            End If
        End Sub

        ''' <summary>
        ''' Copies a machine row into the node when the base Sync accepts it. CI, Tipo, Matricola
        ''' and Revisione are trimmed, and nulls become empty strings. The steps depend on their
        ''' order: flLinea is applied before the kind is chosen, and Text is rebuilt from CIds only
        ''' after the parts it uses are set.
        ''' </summary>
        Public Overrides Function Sync(row As DataRow) As Boolean
            If MyBase.Sync(row) Then
                Me.GUID = row("GUID")

                Me.sCI = row("CI").ToString.Trim
                Me.sTipo = If(row.IsNull("Tipo"), String.Empty, row("Tipo").ToString.Trim)
                Me.sMatricola = If(row.IsNull("Matricola"), String.Empty, row("Matricola").ToString.Trim)
                Me.sRevisione = If(row.IsNull("Revisione"), String.Empty, row("Revisione").ToString.Trim)

                Me.Stato = row("Stato").ToString

                Dim flLinea As Boolean = False

                ' When flLinea is null, the setter is not called, so an existing ListaComponenti
                ' child is kept, and the kind then falls through to Componente or Macchina.
                If Not row.IsNull("flLinea") Then
                    flLinea = DirectCast(row("flLinea"), Boolean)
                    Me.flLinea = flLinea

                    If Me.flLinea Then
                        Me.TipologiaMacchina = enTipologiaMacchina.Linea
                    End If
                End If

                ' A record that is not a line is a Componente when it has a parent machine in
                ' GUIDP_Macchina, otherwise a Macchina.
                If Not flLinea Then
                    If Not row.IsNull("GUIDP_Macchina") Then
                        Me.TipologiaMacchina = enTipologiaMacchina.Componente
                    Else
                        Me.TipologiaMacchina = enTipologiaMacchina.Macchina
                    End If
                End If

                ' Text is assigned only when it differs from CIds, so an unchanged record leaves
                ' Text as it is.
                If Me.CIds <> Me.Text Then
                    Me.Text = Me.CIds
                End If

                ' MoreData takes TipoProdotto first, then Tipo, then an empty string.
                If Not row.IsNull("TipoProdotto") Then
                    Me.MoreData = row("TipoProdotto").ToString
                ElseIf Not String.IsNullOrEmpty(Me.Tipo) Then
                    Me.MoreData = Me.Tipo
                Else
                    Me.MoreData = String.Empty
                End If

                Me.sSchemaFT = If(row.IsNull("SchemaFT"), String.Empty, row("SchemaFT").ToString.Trim)

                ' A missing directive GUID falls back to the application's global "Direttiva"
                ' GUID.
                Me.gGUIDDirettiva = If(row.IsNull("GUIDDirettiva"), BaseApp.Current.GlobalGUID("Direttiva"), row("GUIDDirettiva"))

                Me.lisSelectedProcessoMarcatura = Nothing

                ' The DataRow overload always sets UltimaModifica to Date.MinValue, while the
                ' reader overload reads dtModifica.
                Me.UltimaModifica = Date.MinValue

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same steps as the DataRow overload. BaseApp.NotNull supplies the defaults, and
        ''' dtModifica gives UltimaModifica, falling back to Date.MinValue. Each column read here
        ''' must exist in the reader.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                Me.GUID = rdr("GUID")

                Me.sCI = rdr("CI").ToString
                Me.sTipo = CStr(BaseApp.NotNull(rdr("Tipo"), String.Empty))
                Me.sMatricola = CStr(BaseApp.NotNull(rdr("Matricola"), String.Empty))
                Me.sRevisione = CStr(BaseApp.NotNull(rdr("Revisione"), String.Empty))

                Me.Stato = rdr("Stato").ToString

                Dim flLinea As Boolean = False

                If Not BaseApp.IsNull(rdr("flLinea")) Then
                    flLinea = DirectCast(rdr("flLinea"), Boolean)
                    Me.flLinea = flLinea

                    If Me.flLinea Then
                        Me.TipologiaMacchina = enTipologiaMacchina.Linea
                    End If
                End If

                If Not flLinea Then
                    If Not BaseApp.IsNull(rdr("GUIDP_Macchina")) Then
                        Me.TipologiaMacchina = enTipologiaMacchina.Componente
                    Else
                        Me.TipologiaMacchina = enTipologiaMacchina.Macchina
                    End If
                End If

                If Me.CIds <> Me.Text Then
                    Me.Text = Me.CIds
                End If

                If Not BaseApp.IsNull(rdr("TipoProdotto")) Then
                    Me.MoreData = rdr("TipoProdotto").ToString
                ElseIf Not String.IsNullOrEmpty(Me.Tipo) Then
                    Me.MoreData = Me.Tipo
                Else
                    Me.MoreData = String.Empty
                End If

                Me.sSchemaFT = CStr(BaseApp.NotNull(rdr("SchemaFT"), String.Empty))

                Me.gGUIDDirettiva = CType(BaseApp.NotNull(rdr("GUIDDirettiva"), BaseApp.Current.GlobalGUID("Direttiva")), Guid)

                Me.lisSelectedProcessoMarcatura = Nothing

                Me.UltimaModifica = CDate(BaseApp.NotNull(rdr("dtModifica"), Date.MinValue))

                Return True
            Else
                Return False
            End If
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Reports a change only when the base check passes and GUIDP_Progetto differs between the
        ''' Current and Original versions of the row. Reading the Original version needs the row to
        ''' have one, which a newly added row does not.
        ''' </summary>
        Public Overrides Function CheckRowVersion(row As System.Data.DataRow) As Boolean
            If MyBase.CheckRowVersion(row) Then
                'the node's row has been updated, maybe with new prorgresso

                Return row("GUIDP_Progetto", DataRowVersion.Current) <> row("GUIDP_Progetto", DataRowVersion.Original)
            Else
                Return False
            End If
        End Function

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Defaults give a plain Macchina with state "ZZZ", so IconState yields "Ma0ZZZ" and does
        ''' not meet a Nothing Stato. Only this constructor sets these defaults, because the other
        ''' two only call the base constructor.
        ''' </summary>
        Public Sub New()
            'con la model è meglio non creare il nodo ListaComponenti
            'ma lo deve fare la model
            Me.sStato = "ZZZ"
            Me.boLinea = False
            Me.sCI = String.Empty
            Me.sTipo = String.Empty
            Me.sMatricola = String.Empty
            Me.sRevisione = String.Empty
            Me.sSchemaFT = String.Empty
            Me.gGUIDDirettiva = Guid.Empty
            Me.nComponenti = Nothing
            Me.mFascicoloTecnico = Nothing
            Me.iTipologiaMacchina = enTipologiaMacchina.Macchina
            Me.lisSelectedProcessoMarcatura = Nothing
        End Sub

        Public Sub New(row As DataRow)
            MyBase.New(row)
        End Sub

        Public Sub New(rdr As Common.DbDataReader)
            MyBase.New(rdr)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Rappresenta un nodo ordinato
    ''' </summary>
    ''' <remarks></remarks>
    Public Class NodeOrdered
        Inherits BaseNode

#Region "Private Members"

        ''' <summary>
        ''' Cached check state, starting as UncheckedExplicit. The model can overwrite it each time
        ''' the property is read.
        ''' </summary>
        Private iEnableDisableCheckState As Framework.UI.Enums.enEnableDisableCheckState = Framework.UI.Enums.enEnableDisableCheckState.UncheckedExplicit

        Private iNodoSX As Integer
        Private iNodoDX As Integer
        Private iDepth As Integer
        Private sTitolo As String
        Private sCI As String
        Private sStato As String

        Private sGroupName As String

        Private _guidroot As Guid = Guid.Empty

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Formats a positive number in the chosen numbering style. Negative numbers are made
        ''' positive first, and zero returns "0". The letter and Roman helpers produce lowercase
        ''' output, so the upper-case styles just upper-case it, and an unknown style gives the
        ''' plain decimal digits.
        ''' </summary>
        Public Shared Function ConvertiNumerazione(iNumero As Integer, iNumerazione As enTipoNumerazione) As String
            Dim sRet As String = "0"

            ' Math.Abs throws OverflowException for Integer.MinValue, so that input never reaches
            ' the style choice.
            iNumero = Math.Abs(iNumero)

            If iNumero > 0 Then
                Select Case iNumerazione
                    Case enTipoNumerazione.AlfabetoMinuscolo
                        sRet = proConvertiNumerazioneAlfabeto(iNumero)
                    Case enTipoNumerazione.AlfabetoMaiuscolo
                        sRet = proConvertiNumerazioneAlfabeto(iNumero).ToUpperInvariant
                    Case enTipoNumerazione.RomanoMinuscolo
                        sRet = proConvertiNumerazioneRomano(iNumero)
                    Case enTipoNumerazione.RomanoMaiuscolo
                        sRet = proConvertiNumerazioneRomano(iNumero).ToUpperInvariant
                    Case enTipoNumerazione.AvverbioNumeraleMinuscolo
                        sRet = proConvertiNumerazioneAvverbioNumerale(iNumero)
                    Case enTipoNumerazione.AvverbioNumeraleMaiuscolo
                        sRet = proConvertiNumerazioneAvverbioNumerale(iNumero).ToUpperInvariant
                    Case Else
                        'default value
                        sRet = iNumero.ToString
                End Select
            End If

            Return sRet
        End Function

#End Region

#Region "Protected Methods"

        Protected Shared Function proConvertiNumerazioneAlfabeto(iNumero As Integer) As String
            Dim sRet As String = String.Empty

            Const intAscii As Integer = 96
            ' Each full block of 26 before the last letter adds a leading "a". 1 gives "a", 26 gives
            ' "z", 27 gives "aa", 52 gives "az" and 53 gives "aaa". Output is lowercase, and
            ' ConvertiNumerazione upper-cases it when asked.
            Dim i1 As Integer = (iNumero - 1) \ 26
            ' For positive input iModulo is always between 1 and 26, so adding 96 to it and
            ' passing the sum to Chr gives a letter from "a" to "z".
            Dim iModulo As Integer = iNumero - (i1 * 26)

            If i1 > 0 Then
                sRet = StrDup(i1, "a") & Chr(iModulo + intAscii)
            Else
                sRet = Chr(iModulo + intAscii)
            End If

            Return sRet
        End Function

        ''' <summary>
        ''' Splits the number into thousands, five-hundreds, hundreds, fifties, tens and fives, then
        ''' writes each decimal place, using subtractive pairs for 4 and 9. For example, 1994 gives
        ''' i1000 1, i500 1, i100 4, i50 1, i10 4, i5 0 and iResto 4, which produce "m", "cm", "xc"
        ''' and "iv": "mcmxciv".
        ''' </summary>
        Protected Shared Function proConvertiNumerazioneRomano(iNumero As Integer) As String
            Dim sRet As String = String.Empty

            Dim iResto As Integer = iNumero
            Dim i1000 As Integer = iResto \ 1000
            iResto = iResto - (i1000 * 1000)
            Dim i500 As Integer = iResto \ 500
            iResto = iResto - (i500 * 500)
            Dim i100 As Integer = iResto \ 100
            iResto = iResto - (i100 * 100)
            Dim i50 As Integer = iResto \ 50
            iResto = iResto - (i50 * 50)
            Dim i10 As Integer = iResto \ 10
            iResto = iResto - (i10 * 10)
            Dim i5 As Integer = iResto \ 5
            iResto = iResto - (i5 * 5)

            ' Thousands are repeated "m" letters with no upper limit, so 5000 gives "mmmmm".
            sRet = StrDup(i1000, "m")

            ' A hundreds count of 4 means 400 or 900. The five-hundreds count tells them apart,
            ' giving "cm" for 900 and "cd" for 400. The tens and units blocks below follow the
            ' same rule.
            If i100 = 4 Then

                If i500 = 1 Then
                    sRet = sRet & "cm"
                Else
                    sRet = sRet & "cd"
                End If

            Else
                sRet = sRet & StrDup(i500, "d") & StrDup(i100, "c")
            End If

            If i10 = 4 Then

                If i50 = 1 Then
                    sRet = sRet & "xc"
                Else
                    sRet = sRet & "xl"
                End If

            Else
                sRet = sRet & StrDup(i50, "l") & StrDup(i10, "x")
            End If

            If iResto = 4 Then

                If i5 = 1 Then
                    sRet = sRet & "ix"
                Else
                    sRet = sRet & "iv"
                End If

            Else
                sRet = sRet & StrDup(i5, "v") & StrDup(iResto, "i")
            End If

            Return sRet
        End Function

        ''' <summary>
        ''' Turns a number into a Latin numeral adverb. Numbers 1 to 9 use a fixed list, for example
        ''' 3 gives "ter". Numbers from 10 to 999 are built from the units, then the tens, then the
        ''' hundreds, written with no spaces. Any other number, including 0 and anything from 1000
        ''' up, gives the digits followed by "°".
        ''' </summary>
        Protected Shared Function proConvertiNumerazioneAvverbioNumerale(iNumero As Integer) As String
            Dim sRet As String = String.Empty

            If iNumero >= 1 And iNumero <= 9 Then
                'translate 1 digit
                sRet = {"semel", "bis", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}(iNumero - 1)
            ElseIf iNumero >= 10 And iNumero <= 999 Then
                'translate 3 digit
                Dim iResto As Integer = iNumero
                Dim i100 As Integer = iResto \ 100
                iResto = iResto - (i100 * 100)
                Dim i10 As Integer = iResto \ 10
                iResto = iResto - (i10 * 10)

                ' For the units, 1 and 2 use the joining forms "un" and "duo". So 11 gives
                ' "undecies", 23 gives "tervicies" and 123 gives "terviciescenties". A zero digit
                ' adds nothing, so 100 gives "centies".
                If iResto >= 1 And iResto <= 9 Then
                    sRet = {"un", "duo", "ter", "quater", "quinquies", "sexies", "septies", "octies", "novies"}(iResto - 1)
                End If

                If i10 >= 1 And i10 <= 9 Then
                    sRet &= {"decies", "vicies", "tricies", "quadragies", "quinquagies", "sexagies", "septuagies", "octogies", "nonagies"}(i10 - 1)
                End If

                If i100 >= 1 And i100 <= 9 Then
                    sRet &= {"centies", "ducenties", "trecenties", "quadrigenties", "quingenties", "sescenties", "septigenties", "octigenties", "nonigenties"}(i100 - 1)
                End If
            Else
                'default value
                sRet = CStr(iNumero) & "°"
            End If

            Return sRet
        End Function

#End Region

#Region "Operators"

        ''' <summary>
        ''' Ordering operators compare only NodoSX, so nodes with NodoSX 2 and 5 compare as 2 &lt;
        ''' 5. NodoDX and Depth play no part.
        ''' </summary>
        Public Shared Operator <(ByVal n1 As NodeOrdered, ByVal n2 As NodeOrdered) As Boolean
            If n1 Is Nothing Then
                Return True
            ElseIf n2 Is Nothing Then
                Return False
            Else
                Return n1.NodoSX < n2.NodoSX
            End If
        End Operator

        Public Shared Operator >(ByVal n1 As NodeOrdered, ByVal n2 As NodeOrdered) As Boolean
            If n1 Is Nothing Then
                Return True
            ElseIf n2 Is Nothing Then
                Return False
            Else
                Return n1.NodoSX > n2.NodoSX
            End If
        End Operator

        Public Shared Operator <=(ByVal n1 As NodeOrdered, ByVal n2 As NodeOrdered) As Boolean
            If n1 Is Nothing Then
                Return True
            ElseIf n2 Is Nothing Then
                Return False
            Else
                Return n1.NodoSX <= n2.NodoSX
            End If
        End Operator

        Public Shared Operator >=(ByVal n1 As NodeOrdered, ByVal n2 As NodeOrdered) As Boolean
            If n1 Is Nothing Then
                Return True
            ElseIf n2 Is Nothing Then
                Return False
            Else
                Return n1.NodoSX >= n2.NodoSX
            End If
        End Operator

#End Region

#Region "Public Members"

        ''' <summary>
        ''' gets or sets value that changes check status of the node (and its children)
        ''' </summary>
        ''' <value>The check state.</value>
        ''' <returns>The check state</returns>
        Public Overridable Property EnableDisableCheckState() As Framework.UI.Enums.enEnableDisableCheckState
            Get
                ' The model gets a chance to supply the current check state on every read. A
                ' non-Nothing result replaces the cached value before it is returned.
                If Not Me.Model Is Nothing AndAlso (TypeOf Me.Model Is Tree.Events.ITreeModelEventHelper) Then
                    Dim e As Tree.Events.BaseTreeModelDataCheckStateCancelEventArgs = CType(Me.Model, Tree.Events.ITreeModelEventHelper).OnCheckStateGetting(Me)

                    If Not e Is Nothing Then
                        Me.iEnableDisableCheckState = e.CheckStateEnableDisable
                    End If
                End If

                Return Me.iEnableDisableCheckState
            End Get
            Set(ByVal value As Framework.UI.Enums.enEnableDisableCheckState)
                ' The model can refuse the change by returning False. An accepted value that
                ' equals the current one neither changes anything nor notifies the model.
                Dim boExecute As Boolean = True

                If Not Me.Model Is Nothing AndAlso (TypeOf Me.Model Is Tree.Events.ITreeModelEventHelper) Then
                    boExecute = CType(Me.Model, Tree.Events.ITreeModelEventHelper).OnCheckStatePutting(Me, value)
                End If

                If boExecute Then
                    If Me.iEnableDisableCheckState <> value Then
                        Me.iEnableDisableCheckState = value
                        Me.proNotifyModel()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Left bound of the node, read by IsLeaf and by the ordering operators; Sync sets it to 0
        ''' when the value is absent.
        ''' </summary>
        Public Property NodoSX() As Integer
            Get
                Return Me.iNodoSX
            End Get
            Set(ByVal value As Integer)
                Me.iNodoSX = value
            End Set
        End Property

        ''' <summary>
        ''' Right bound of the node, read by IsLeaf; Sync sets it to 0 when the value is absent.
        ''' </summary>
        Public Property NodoDX() As Integer
            Get
                Return Me.iNodoDX
            End Get
            Set(ByVal value As Integer)
                Me.iNodoDX = value
            End Set
        End Property

        Public Property Depth() As Integer
            Get
                Return Me.iDepth
            End Get
            Set(ByVal value As Integer)
                Me.iDepth = value
            End Set
        End Property

        Public Overridable Property Titolo() As String
            Get
                Return Me.sTitolo
            End Get
            Set(ByVal value As String)
                Me.sTitolo = value
            End Set
        End Property

        Public Overridable Property CI() As String
            Get
                Return Me.sCI
            End Get
            Set(ByVal value As String)
                Me.sCI = value
            End Set
        End Property

        Public Overridable Property Stato As String
            Get
                Return Me.sStato
            End Get
            Set(ByVal value As String)
                Me.sStato = value
            End Set
        End Property

        Public Overridable ReadOnly Property IsCapitolo() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property IsSistema() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Works out from the bounds alone whether any node lies between them. (NodoDX - NodoSX -
        ''' 1) / 2 counts those nodes: bounds 3 and 4 give 0, so the node is a leaf, while 3 and 8
        ''' give 2, so it is not. Bounds that are both zero or less, or a right bound not above the
        ''' left one, also count as a leaf.
        ''' </summary>
        Public Overrides ReadOnly Property IsLeaf() As Boolean
            Get
                If Not Me.NodoDX > 0 And Not Me.NodoSX > 0 Then
                    Return True
                ElseIf Me.NodoDX > Me.NodoSX Then
                    Return (Me.NodoDX - Me.NodoSX - 1) / 2 <= 0
                Else
                    Return True
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName As String
            Get
                Return Me.sGroupName
            End Get
        End Property

        Public Overrides ReadOnly Property GUIDRoot As System.Guid
            Get
                ' The root GUID is read once from a BaseOrderedTreeModel and cached. While the
                ' model is of another type, or the root GUID is empty, Guid.Empty is returned and
                ' the lookup runs again on the next read.
                If Me._guidroot = Guid.Empty AndAlso TypeOf Me.Model Is BaseOrderedTreeModel Then
                    Dim bOmodel As BaseOrderedTreeModel = DirectCast(Me.Model, BaseOrderedTreeModel)

                    Me._guidroot = bOmodel.Root.GUID
                End If

                Return Me._guidroot
            End Get
        End Property

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Joins CI and Titolo, for example "3.1" and "Sicurezza" give "3.1 - Sicurezza". When CI
        ''' is empty the text is Titolo alone, and when Titolo is empty it is CI alone.
        ''' </summary>
        Protected Overridable Function proGetText() As String
            Dim sRet As String = Me.CI

            If Not String.IsNullOrEmpty(Me.CI) AndAlso Not String.IsNullOrEmpty(Me.Titolo) Then
                sRet = String.Format("{0} - {1}", Me.CI, Me.Titolo)
            ElseIf String.IsNullOrEmpty(Me.CI) Then
                sRet = Me.Titolo
            End If

            Return sRet
        End Function

        ''' <summary>
        ''' Only a node that has a parent reports a change. It finds the model through proFindModel
        ''' and raises OnNodesChanged unless that model has its events suspended.
        ''' </summary>
        Protected Overrides Sub proNotifyModel()
            If Not Me.Parent Is Nothing Then
                Dim bModel As Aga.Controls.Tree.ITreeModel = Me.proFindModel()

                If Not bModel Is Nothing AndAlso (TypeOf bModel Is Tree.Events.ITreeModelEventHelper) Then
                    Dim rModel As Tree.Events.ITreeModelEventHelper = bModel

                    If Not rModel.SuspendEvents Then
                        rModel.OnNodesChanged(Me)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Every column is optional here because each one is checked with Columns.Contains and
        ''' IsNull. Missing values give empty CI, Titolo and GroupName, Guid.Empty, bounds of 0 and
        ''' the state "CRE". Depth is always 0 and UltimaModifica Date.MinValue for rows. Text is
        ''' rebuilt last because it depends on CI and Titolo.
        ''' </summary>
        Public Overrides Function Sync(row As DataRow) As Boolean
            If MyBase.Sync(row) Then
                If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
                    Me.CI = row("CI").ToString
                Else
                    Me.CI = String.Empty
                End If

                If row.Table.Columns.Contains("Titolo") AndAlso Not row.IsNull("Titolo") Then
                    Me.Titolo = row("Titolo").ToString
                Else
                    Me.Titolo = String.Empty
                End If

                If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
                    Me.GUID = DirectCast(row("GUID"), Guid)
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
                    Me.sGroupName = row("Tipo").ToString
                Else
                    Me.sGroupName = String.Empty
                End If

                If row.Table.Columns.Contains("Stato") AndAlso Not row.IsNull("Stato") Then
                    Me.Stato = row("Stato").ToString
                Else
                    Me.Stato = "CRE"
                End If

                Me.Depth = 0

                Me.UltimaModifica = Date.MinValue

                Me.Text = Me.proGetText

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike the DataRow overload, every column, including depth and dtModifica, is read
        ''' without checking that it exists, and only null values are replaced with the defaults.
        ''' Text is again rebuilt last, from CI and Titolo.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                Me.CI = BaseApp.NotNull(rdr("CI"), String.Empty).ToString
                Me.Titolo = BaseApp.NotNull(rdr("Titolo"), String.Empty).ToString
                Me.GUID = DirectCast(BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
                Me.NodoSX = DirectCast(BaseApp.NotNull(rdr("NodoSX"), 0), Integer)
                Me.NodoDX = DirectCast(BaseApp.NotNull(rdr("NodoDX"), 0), Integer)

                Me.sGroupName = BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
                Me.Stato = CStr(BaseApp.NotNull(rdr("Stato"), "CRE"))

                Me.Depth = DirectCast(BaseApp.NotNull(rdr("depth"), 0), Integer)

                Me.UltimaModifica = CDate(BaseApp.NotNull(rdr("dtModifica"), Date.MinValue))

                Me.Text = Me.proGetText

                Return True
            Else
                Return False
            End If
        End Function

#End Region

#Region "Constructors"

        ''' <summary>
        ''' A new node has zero bounds, so IsLeaf is True, and its state is "ZZZ", while Sync uses
        ''' "CRE" for a missing state. Text is empty because CI and Titolo both start empty.
        ''' </summary>
        Public Sub New()
            Me.iNodoSX = 0
            Me.iNodoDX = 0
            Me.iDepth = 0
            Me.sTitolo = String.Empty
            Me.sCI = String.Empty
            Me.sStato = "ZZZ"
            Me.sGroupName = String.Empty
            Me.Text = Me.proGetText
        End Sub

        Public Sub New(row As DataRow)
            MyBase.New(row)
        End Sub

        Public Sub New(rdr As Common.DbDataReader)
            MyBase.New(rdr)
        End Sub

#End Region

    End Class

End Namespace
