Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTVR1ViewDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTVR1ViewRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoStatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoStato
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoOrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoOrdine
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoTitoloColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoTitolo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoValoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoValore
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoNoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoNote
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotCartelliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCartelli
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotNormeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotNorme
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotPericoliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotPericoli
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotRequisitiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotRequisiti
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotAllegatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotAllegati
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As docFTVR1ViewRow
            Get
                Return CType(Me.Rows(index),docFTVR1ViewRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AdddocFTVR1ViewRow(ByVal row As docFTVR1ViewRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AdddocFTVR1ViewRow( _
                    ByVal RequisitoGUID As System.Guid,  _
                    ByVal RequisitoTipo As String,  _
                    ByVal RequisitoCI As String,  _
                    ByVal RequisitoTitolo As String,  _
                    ByVal RequisitoScheda As Short,  _
                    ByVal RequisitoDS As String,  _
                    ByVal RequisitoNodoSX As Integer,  _
                    ByVal RequisitoNodoDX As Integer,  _
                    ByVal SchedaGUID As System.Guid,  _
                    ByVal SchedaGUIDP_DOC As System.Guid,  _
                    ByVal NormaGUID As System.Guid,  _
                    ByVal SchedaTipo As String,  _
                    ByVal SchedaApplicabile As Byte,  _
                    ByVal SchedaConforme As Byte,  _
                    ByVal SchedaDtScheda As Date,  _
                    ByVal SchedaFirma As String,  _
                    ByVal SchedaMansione As String,  _
                    ByVal ARGUID As System.Guid,  _
                    ByVal ARCI As String,  _
                    ByVal CampoGUID As System.Guid,  _
                    ByVal CampoTipo As String,  _
                    ByVal CampoFormato As String,  _
                    ByVal CampoStato As String,  _
                    ByVal CampoOrdine As Integer,  _
                    ByVal CampoTitolo As String,  _
                    ByVal CampoDS As String,  _
                    ByVal CampoValore As String,  _
                    ByVal CampoNote As String,  _
                    ByVal TotCartelli As Integer,  _
                    ByVal TotNorme As Integer,  _
                    ByVal TotPericoli As Integer,  _
                    ByVal TotRequisiti As Integer,  _
                    ByVal TotAllegati As Integer) As docFTVR1ViewRow
            Dim rowdocFTVR1ViewRow As docFTVR1ViewRow = CType(Me.NewRow,docFTVR1ViewRow)
            Dim columnValuesArray() As Object = New Object() {RequisitoGUID, RequisitoTipo, RequisitoCI, RequisitoTitolo, RequisitoScheda, RequisitoDS, RequisitoNodoSX, RequisitoNodoDX, SchedaGUID, SchedaGUIDP_DOC, NormaGUID, SchedaTipo, SchedaApplicabile, SchedaConforme, SchedaDtScheda, SchedaFirma, SchedaMansione, ARGUID, ARCI, CampoGUID, CampoTipo, CampoFormato, CampoStato, CampoOrdine, CampoTitolo, CampoDS, CampoValore, CampoNote, TotCartelli, TotNorme, TotPericoli, TotRequisiti, TotAllegati}
            rowdocFTVR1ViewRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocFTVR1ViewRow)
            Return rowdocFTVR1ViewRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docFTVR1ViewDataTable = CType(MyBase.Clone,docFTVR1ViewDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docFTVR1ViewDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnRequisitoGUID = MyBase.Columns("RequisitoGUID")
            Me.columnRequisitoTipo = MyBase.Columns("RequisitoTipo")
            Me.columnRequisitoCI = MyBase.Columns("RequisitoCI")
            Me.columnRequisitoTitolo = MyBase.Columns("RequisitoTitolo")
            Me.columnRequisitoScheda = MyBase.Columns("RequisitoScheda")
            Me.columnRequisitoDS = MyBase.Columns("RequisitoDS")
            Me.columnRequisitoNodoSX = MyBase.Columns("RequisitoNodoSX")
            Me.columnRequisitoNodoDX = MyBase.Columns("RequisitoNodoDX")
            Me.columnSchedaGUID = MyBase.Columns("SchedaGUID")
            Me.columnSchedaGUIDP_DOC = MyBase.Columns("SchedaGUIDP_DOC")
            Me.columnNormaGUID = MyBase.Columns("NormaGUID")
            Me.columnSchedaTipo = MyBase.Columns("SchedaTipo")
            Me.columnSchedaApplicabile = MyBase.Columns("SchedaApplicabile")
            Me.columnSchedaConforme = MyBase.Columns("SchedaConforme")
            Me.columnSchedaDtScheda = MyBase.Columns("SchedaDtScheda")
            Me.columnSchedaFirma = MyBase.Columns("SchedaFirma")
            Me.columnSchedaMansione = MyBase.Columns("SchedaMansione")
            Me.columnARGUID = MyBase.Columns("ARGUID")
            Me.columnARCI = MyBase.Columns("ARCI")
            Me.columnCampoGUID = MyBase.Columns("CampoGUID")
            Me.columnCampoTipo = MyBase.Columns("CampoTipo")
            Me.columnCampoFormato = MyBase.Columns("CampoFormato")
            Me.columnCampoStato = MyBase.Columns("CampoStato")
            Me.columnCampoOrdine = MyBase.Columns("CampoOrdine")
            Me.columnCampoTitolo = MyBase.Columns("CampoTitolo")
            Me.columnCampoDS = MyBase.Columns("CampoDS")
            Me.columnCampoValore = MyBase.Columns("CampoValore")
            Me.columnCampoNote = MyBase.Columns("CampoNote")
            Me.columnTotCartelli = MyBase.Columns("TotCartelli")
            Me.columnTotNorme = MyBase.Columns("TotNorme")
            Me.columnTotPericoli = MyBase.Columns("TotPericoli")
            Me.columnTotRequisiti = MyBase.Columns("TotRequisiti")
            Me.columnTotAllegati = MyBase.Columns("TotAllegati")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnRequisitoGUID = New Global.System.Data.DataColumn("RequisitoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoGUID)
            Me.columnRequisitoTipo = New Global.System.Data.DataColumn("RequisitoTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoTipo)
            Me.columnRequisitoCI = New Global.System.Data.DataColumn("RequisitoCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoCI)
            Me.columnRequisitoTitolo = New Global.System.Data.DataColumn("RequisitoTitolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoTitolo)
            Me.columnRequisitoScheda = New Global.System.Data.DataColumn("RequisitoScheda", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoScheda)
            Me.columnRequisitoDS = New Global.System.Data.DataColumn("RequisitoDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoDS)
            Me.columnRequisitoNodoSX = New Global.System.Data.DataColumn("RequisitoNodoSX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoNodoSX)
            Me.columnRequisitoNodoDX = New Global.System.Data.DataColumn("RequisitoNodoDX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoNodoDX)
            Me.columnSchedaGUID = New Global.System.Data.DataColumn("SchedaGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaGUID)
            Me.columnSchedaGUIDP_DOC = New Global.System.Data.DataColumn("SchedaGUIDP_DOC", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaGUIDP_DOC)
            Me.columnNormaGUID = New Global.System.Data.DataColumn("NormaGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormaGUID)
            Me.columnSchedaTipo = New Global.System.Data.DataColumn("SchedaTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaTipo)
            Me.columnSchedaApplicabile = New Global.System.Data.DataColumn("SchedaApplicabile", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaApplicabile)
            Me.columnSchedaConforme = New Global.System.Data.DataColumn("SchedaConforme", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaConforme)
            Me.columnSchedaDtScheda = New Global.System.Data.DataColumn("SchedaDtScheda", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaDtScheda)
            Me.columnSchedaFirma = New Global.System.Data.DataColumn("SchedaFirma", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaFirma)
            Me.columnSchedaMansione = New Global.System.Data.DataColumn("SchedaMansione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaMansione)
            Me.columnARGUID = New Global.System.Data.DataColumn("ARGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnARGUID)
            Me.columnARCI = New Global.System.Data.DataColumn("ARCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnARCI)
            Me.columnCampoGUID = New Global.System.Data.DataColumn("CampoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoGUID)
            Me.columnCampoTipo = New Global.System.Data.DataColumn("CampoTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoTipo)
            Me.columnCampoFormato = New Global.System.Data.DataColumn("CampoFormato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoFormato)
            Me.columnCampoStato = New Global.System.Data.DataColumn("CampoStato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoStato)
            Me.columnCampoOrdine = New Global.System.Data.DataColumn("CampoOrdine", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoOrdine)
            Me.columnCampoTitolo = New Global.System.Data.DataColumn("CampoTitolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoTitolo)
            Me.columnCampoDS = New Global.System.Data.DataColumn("CampoDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoDS)
            Me.columnCampoValore = New Global.System.Data.DataColumn("CampoValore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoValore)
            Me.columnCampoNote = New Global.System.Data.DataColumn("CampoNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoNote)
            Me.columnTotCartelli = New Global.System.Data.DataColumn("TotCartelli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCartelli)
            Me.columnTotNorme = New Global.System.Data.DataColumn("TotNorme", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotNorme)
            Me.columnTotPericoli = New Global.System.Data.DataColumn("TotPericoli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotPericoli)
            Me.columnTotRequisiti = New Global.System.Data.DataColumn("TotRequisiti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotRequisiti)
            Me.columnTotAllegati = New Global.System.Data.DataColumn("TotAllegati", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotAllegati)
            Me.columnRequisitoGUID.AllowDBNull = false
            Me.columnRequisitoTipo.MaxLength = 3
            Me.columnRequisitoCI.MaxLength = 20
            Me.columnRequisitoTitolo.MaxLength = 255
            Me.columnRequisitoDS.MaxLength = 2147483647
            Me.columnNormaGUID.AllowDBNull = false
            Me.columnSchedaTipo.MaxLength = 3
            Me.columnSchedaFirma.MaxLength = 255
            Me.columnSchedaMansione.MaxLength = 255
            Me.columnARCI.MaxLength = 20
            Me.columnCampoTipo.MaxLength = 3
            Me.columnCampoFormato.MaxLength = 3
            Me.columnCampoStato.MaxLength = 3
            Me.columnCampoTitolo.MaxLength = 512
            Me.columnCampoDS.MaxLength = 2147483647
            Me.columnCampoValore.MaxLength = 2147483647
            Me.columnCampoNote.MaxLength = 2147483647
            Me.columnTotCartelli.ReadOnly = true
            Me.columnTotNorme.ReadOnly = true
            Me.columnTotPericoli.ReadOnly = true
            Me.columnTotRequisiti.ReadOnly = true
            Me.columnTotAllegati.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewdocFTVR1ViewRow() As docFTVR1ViewRow
            Return CType(Me.NewRow,docFTVR1ViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docFTVR1ViewRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docFTVR1ViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent docFTVR1ViewRowChanged(Me, New docFTVR1ViewRowChangeEvent(CType(e.Row,docFTVR1ViewRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent docFTVR1ViewRowChanging(Me, New docFTVR1ViewRowChangeEvent(CType(e.Row,docFTVR1ViewRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent docFTVR1ViewRowDeleted(Me, New docFTVR1ViewRowChangeEvent(CType(e.Row,docFTVR1ViewRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent docFTVR1ViewRowDeleting(Me, New docFTVR1ViewRowChangeEvent(CType(e.Row,docFTVR1ViewRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovedocFTVR1ViewRow(ByVal row As docFTVR1ViewRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
