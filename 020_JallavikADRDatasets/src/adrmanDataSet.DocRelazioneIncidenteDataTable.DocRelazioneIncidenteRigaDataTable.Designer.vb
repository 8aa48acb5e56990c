Option Strict Off
Option Explicit On

Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DocRelazioneIncidenteDataTable
        Inherits Global.System.Data.TypedTableBase(Of DocRelazioneIncidenteRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function AddDocRelazioneIncidenteRow(ByVal GUID As System.Guid, ByVal parentDocRowByDoc_DocRelazioneIncidente As DocRow, ByVal IndirizzoTrasportatore As String, ByVal NominativoTrasportatore As String, ByVal Tel As String, ByVal Email As String, ByVal flagStrada As Boolean, ByVal Targa As String, ByVal dtEvento As Date, ByVal flagLuogoAreaAbitata As Boolean, ByVal flagLuogoCaricoScarico As Boolean, ByVal flagLuogoStrada As Boolean, ByVal Luogo As String, ByVal flagTopografiaPendenza As Boolean, ByVal flagTopografiaGalleria As Boolean, ByVal flagTopografiaPonte As Boolean, ByVal flagTopografiaIncrocio As Boolean, ByVal flagMeteoPioggia As Boolean, ByVal flagMeteoNeve As Boolean, ByVal flagMeteoGhiaccio As Boolean, ByVal flagMeteoNebbia As Boolean, ByVal flagMeteoTemporale As Boolean, ByVal flagMeteoTempesta As Boolean, ByVal MeteoTemperatura As Short, ByVal flagEventoUscitaStrada As Boolean, ByVal flagEventoCollisione As Boolean, ByVal flagEventoCapovolgimento As Boolean, ByVal flagEventoIncendio As Boolean, ByVal flagEventoEsplosione As Boolean, ByVal flagEventoPerdita As Boolean, ByVal flagEventoDifettoTecnico As Boolean, ByVal Evento As String, ByVal flagCausaDifettoTecnico As Boolean, ByVal flagCausaStivaggio As Boolean, ByVal flagCausaEsercizio As Boolean, ByVal Causa As String, ByVal ConseguenzeMorti As Short, ByVal ConseguenzeFeriti As Short, ByVal flagConseguenzePerdita As Boolean, ByVal flagConseguenzePerditaImminente As Boolean, ByVal flagConseguenzeDanniMateriali As Boolean, ByVal flagConseguenzeAutorita As Boolean, ByVal flagConseguenzeEvacuazione As Boolean, ByVal flagConseguenzeChiusura As Boolean, ByVal Localizzazione As String) As DocRelazioneIncidenteRow
            Dim rowDocRelazioneIncidenteRow As DocRelazioneIncidenteRow = CType(Me.NewRow,DocRelazioneIncidenteRow)
            Dim columnValuesArray() As Object = New Object() {GUID, Nothing, IndirizzoTrasportatore, NominativoTrasportatore, Tel, Email, flagStrada, Targa, dtEvento, flagLuogoAreaAbitata, flagLuogoCaricoScarico, flagLuogoStrada, Luogo, flagTopografiaPendenza, flagTopografiaGalleria, flagTopografiaPonte, flagTopografiaIncrocio, flagMeteoPioggia, flagMeteoNeve, flagMeteoGhiaccio, flagMeteoNebbia, flagMeteoTemporale, flagMeteoTempesta, MeteoTemperatura, flagEventoUscitaStrada, flagEventoCollisione, flagEventoCapovolgimento, flagEventoIncendio, flagEventoEsplosione, flagEventoPerdita, flagEventoDifettoTecnico, Evento, flagCausaDifettoTecnico, flagCausaStivaggio, flagCausaEsercizio, Causa, ConseguenzeMorti, ConseguenzeFeriti, flagConseguenzePerdita, flagConseguenzePerditaImminente, flagConseguenzeDanniMateriali, flagConseguenzeAutorita, flagConseguenzeEvacuazione, flagConseguenzeChiusura, Localizzazione}
            If (Not (parentDocRowByDoc_DocRelazioneIncidente) Is Nothing) Then
                columnValuesArray(1) = parentDocRowByDoc_DocRelazioneIncidente(0)
            End If
            rowDocRelazioneIncidenteRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDocRelazioneIncidenteRow)
            Return rowDocRelazioneIncidenteRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As System.Guid) As DocRelazioneIncidenteRow
            Return CType(Me.Rows.Find(New Object() {GUID}),DocRelazioneIncidenteRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DocRelazioneIncidenteDataTable = CType(MyBase.Clone,DocRelazioneIncidenteDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DocRelazioneIncidenteDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUIDP_Doc = MyBase.Columns("GUIDP_Doc")
            Me.columnIndirizzoTrasportatore = MyBase.Columns("IndirizzoTrasportatore")
            Me.columnNominativoTrasportatore = MyBase.Columns("NominativoTrasportatore")
            Me.columnTel = MyBase.Columns("Tel")
            Me.columnEmail = MyBase.Columns("Email")
            Me.columnflagStrada = MyBase.Columns("flagStrada")
            Me.columnTarga = MyBase.Columns("Targa")
            Me.columndtEvento = MyBase.Columns("dtEvento")
            Me.columnflagLuogoAreaAbitata = MyBase.Columns("flagLuogoAreaAbitata")
            Me.columnflagLuogoCaricoScarico = MyBase.Columns("flagLuogoCaricoScarico")
            Me.columnflagLuogoStrada = MyBase.Columns("flagLuogoStrada")
            Me.columnLuogo = MyBase.Columns("Luogo")
            Me.columnflagTopografiaPendenza = MyBase.Columns("flagTopografiaPendenza")
            Me.columnflagTopografiaGalleria = MyBase.Columns("flagTopografiaGalleria")
            Me.columnflagTopografiaPonte = MyBase.Columns("flagTopografiaPonte")
            Me.columnflagTopografiaIncrocio = MyBase.Columns("flagTopografiaIncrocio")
            Me.columnflagMeteoPioggia = MyBase.Columns("flagMeteoPioggia")
            Me.columnflagMeteoNeve = MyBase.Columns("flagMeteoNeve")
            Me.columnflagMeteoGhiaccio = MyBase.Columns("flagMeteoGhiaccio")
            Me.columnflagMeteoNebbia = MyBase.Columns("flagMeteoNebbia")
            Me.columnflagMeteoTemporale = MyBase.Columns("flagMeteoTemporale")
            Me.columnflagMeteoTempesta = MyBase.Columns("flagMeteoTempesta")
            Me.columnMeteoTemperatura = MyBase.Columns("MeteoTemperatura")
            Me.columnflagEventoUscitaStrada = MyBase.Columns("flagEventoUscitaStrada")
            Me.columnflagEventoCollisione = MyBase.Columns("flagEventoCollisione")
            Me.columnflagEventoCapovolgimento = MyBase.Columns("flagEventoCapovolgimento")
            Me.columnflagEventoIncendio = MyBase.Columns("flagEventoIncendio")
            Me.columnflagEventoEsplosione = MyBase.Columns("flagEventoEsplosione")
            Me.columnflagEventoPerdita = MyBase.Columns("flagEventoPerdita")
            Me.columnflagEventoDifettoTecnico = MyBase.Columns("flagEventoDifettoTecnico")
            Me.columnEvento = MyBase.Columns("Evento")
            Me.columnflagCausaDifettoTecnico = MyBase.Columns("flagCausaDifettoTecnico")
            Me.columnflagCausaStivaggio = MyBase.Columns("flagCausaStivaggio")
            Me.columnflagCausaEsercizio = MyBase.Columns("flagCausaEsercizio")
            Me.columnCausa = MyBase.Columns("Causa")
            Me.columnConseguenzeMorti = MyBase.Columns("ConseguenzeMorti")
            Me.columnConseguenzeFeriti = MyBase.Columns("ConseguenzeFeriti")
            Me.columnflagConseguenzePerdita = MyBase.Columns("flagConseguenzePerdita")
            Me.columnflagConseguenzePerditaImminente = MyBase.Columns("flagConseguenzePerditaImminente")
            Me.columnflagConseguenzeDanniMateriali = MyBase.Columns("flagConseguenzeDanniMateriali")
            Me.columnflagConseguenzeAutorita = MyBase.Columns("flagConseguenzeAutorita")
            Me.columnflagConseguenzeEvacuazione = MyBase.Columns("flagConseguenzeEvacuazione")
            Me.columnflagConseguenzeChiusura = MyBase.Columns("flagConseguenzeChiusura")
            Me.columnLocalizzazione = MyBase.Columns("Localizzazione")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUIDP_Doc = New Global.System.Data.DataColumn("GUIDP_Doc", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Doc)
            Me.columnIndirizzoTrasportatore = New Global.System.Data.DataColumn("IndirizzoTrasportatore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndirizzoTrasportatore)
            Me.columnNominativoTrasportatore = New Global.System.Data.DataColumn("NominativoTrasportatore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNominativoTrasportatore)
            Me.columnTel = New Global.System.Data.DataColumn("Tel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTel)
            Me.columnEmail = New Global.System.Data.DataColumn("Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail)
            Me.columnflagStrada = New Global.System.Data.DataColumn("flagStrada", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagStrada)
            Me.columnTarga = New Global.System.Data.DataColumn("Targa", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTarga)
            Me.columndtEvento = New Global.System.Data.DataColumn("dtEvento", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtEvento)
            Me.columnflagLuogoAreaAbitata = New Global.System.Data.DataColumn("flagLuogoAreaAbitata", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagLuogoAreaAbitata)
            Me.columnflagLuogoCaricoScarico = New Global.System.Data.DataColumn("flagLuogoCaricoScarico", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagLuogoCaricoScarico)
            Me.columnflagLuogoStrada = New Global.System.Data.DataColumn("flagLuogoStrada", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagLuogoStrada)
            Me.columnLuogo = New Global.System.Data.DataColumn("Luogo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLuogo)
            Me.columnflagTopografiaPendenza = New Global.System.Data.DataColumn("flagTopografiaPendenza", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagTopografiaPendenza)
            Me.columnflagTopografiaGalleria = New Global.System.Data.DataColumn("flagTopografiaGalleria", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagTopografiaGalleria)
            Me.columnflagTopografiaPonte = New Global.System.Data.DataColumn("flagTopografiaPonte", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagTopografiaPonte)
            Me.columnflagTopografiaIncrocio = New Global.System.Data.DataColumn("flagTopografiaIncrocio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagTopografiaIncrocio)
            Me.columnflagMeteoPioggia = New Global.System.Data.DataColumn("flagMeteoPioggia", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoPioggia)
            Me.columnflagMeteoNeve = New Global.System.Data.DataColumn("flagMeteoNeve", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoNeve)
            Me.columnflagMeteoGhiaccio = New Global.System.Data.DataColumn("flagMeteoGhiaccio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoGhiaccio)
            Me.columnflagMeteoNebbia = New Global.System.Data.DataColumn("flagMeteoNebbia", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoNebbia)
            Me.columnflagMeteoTemporale = New Global.System.Data.DataColumn("flagMeteoTemporale", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoTemporale)
            Me.columnflagMeteoTempesta = New Global.System.Data.DataColumn("flagMeteoTempesta", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagMeteoTempesta)
            Me.columnMeteoTemperatura = New Global.System.Data.DataColumn("MeteoTemperatura", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMeteoTemperatura)
            Me.columnflagEventoUscitaStrada = New Global.System.Data.DataColumn("flagEventoUscitaStrada", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoUscitaStrada)
            Me.columnflagEventoCollisione = New Global.System.Data.DataColumn("flagEventoCollisione", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoCollisione)
            Me.columnflagEventoCapovolgimento = New Global.System.Data.DataColumn("flagEventoCapovolgimento", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoCapovolgimento)
            Me.columnflagEventoIncendio = New Global.System.Data.DataColumn("flagEventoIncendio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoIncendio)
            Me.columnflagEventoEsplosione = New Global.System.Data.DataColumn("flagEventoEsplosione", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoEsplosione)
            Me.columnflagEventoPerdita = New Global.System.Data.DataColumn("flagEventoPerdita", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoPerdita)
            Me.columnflagEventoDifettoTecnico = New Global.System.Data.DataColumn("flagEventoDifettoTecnico", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagEventoDifettoTecnico)
            Me.columnEvento = New Global.System.Data.DataColumn("Evento", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEvento)
            Me.columnflagCausaDifettoTecnico = New Global.System.Data.DataColumn("flagCausaDifettoTecnico", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagCausaDifettoTecnico)
            Me.columnflagCausaStivaggio = New Global.System.Data.DataColumn("flagCausaStivaggio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagCausaStivaggio)
            Me.columnflagCausaEsercizio = New Global.System.Data.DataColumn("flagCausaEsercizio", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagCausaEsercizio)
            Me.columnCausa = New Global.System.Data.DataColumn("Causa", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCausa)
            Me.columnConseguenzeMorti = New Global.System.Data.DataColumn("ConseguenzeMorti", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConseguenzeMorti)
            Me.columnConseguenzeFeriti = New Global.System.Data.DataColumn("ConseguenzeFeriti", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConseguenzeFeriti)
            Me.columnflagConseguenzePerdita = New Global.System.Data.DataColumn("flagConseguenzePerdita", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzePerdita)
            Me.columnflagConseguenzePerditaImminente = New Global.System.Data.DataColumn("flagConseguenzePerditaImminente", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzePerditaImminente)
            Me.columnflagConseguenzeDanniMateriali = New Global.System.Data.DataColumn("flagConseguenzeDanniMateriali", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzeDanniMateriali)
            Me.columnflagConseguenzeAutorita = New Global.System.Data.DataColumn("flagConseguenzeAutorita", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzeAutorita)
            Me.columnflagConseguenzeEvacuazione = New Global.System.Data.DataColumn("flagConseguenzeEvacuazione", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzeEvacuazione)
            Me.columnflagConseguenzeChiusura = New Global.System.Data.DataColumn("flagConseguenzeChiusura", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflagConseguenzeChiusura)
            Me.columnLocalizzazione = New Global.System.Data.DataColumn("Localizzazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocalizzazione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("DocRelazioneIncidenteKey1", New Global.System.Data.DataColumn() {Me.columnGUID}, true))
            Me.columnGUID.AllowDBNull = false
            Me.columnGUID.Unique = true
            Me.columnGUIDP_Doc.AllowDBNull = false
            Me.columnflagStrada.AllowDBNull = false
            Me.columnflagLuogoAreaAbitata.AllowDBNull = false
            Me.columnflagLuogoCaricoScarico.AllowDBNull = false
            Me.columnflagLuogoStrada.AllowDBNull = false
            Me.columnflagTopografiaPendenza.AllowDBNull = false
            Me.columnflagTopografiaGalleria.AllowDBNull = false
            Me.columnflagTopografiaPonte.AllowDBNull = false
            Me.columnflagTopografiaIncrocio.AllowDBNull = false
            Me.columnflagMeteoPioggia.AllowDBNull = false
            Me.columnflagMeteoNeve.AllowDBNull = false
            Me.columnflagMeteoGhiaccio.AllowDBNull = false
            Me.columnflagMeteoNebbia.AllowDBNull = false
            Me.columnflagMeteoTemporale.AllowDBNull = false
            Me.columnflagMeteoTempesta.AllowDBNull = false
            Me.columnflagEventoUscitaStrada.AllowDBNull = false
            Me.columnflagEventoCollisione.AllowDBNull = false
            Me.columnflagEventoCapovolgimento.AllowDBNull = false
            Me.columnflagEventoIncendio.AllowDBNull = false
            Me.columnflagEventoEsplosione.AllowDBNull = false
            Me.columnflagEventoPerdita.AllowDBNull = false
            Me.columnflagEventoDifettoTecnico.AllowDBNull = false
            Me.columnflagCausaDifettoTecnico.AllowDBNull = false
            Me.columnflagCausaStivaggio.AllowDBNull = false
            Me.columnflagCausaEsercizio.AllowDBNull = false
            Me.columnflagConseguenzePerditaImminente.AllowDBNull = false
            Me.columnflagConseguenzeEvacuazione.AllowDBNull = false
            Me.columnflagConseguenzeChiusura.AllowDBNull = false
            Me.columnLocalizzazione.MaxLength = 2
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewDocRelazioneIncidenteRow() As DocRelazioneIncidenteRow
            Return CType(Me.NewRow,DocRelazioneIncidenteRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DocRelazioneIncidenteRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DocRelazioneIncidenteRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DocRelazioneIncidenteRowChangedEvent) Is Nothing) Then
                RaiseEvent DocRelazioneIncidenteRowChanged(Me, New DocRelazioneIncidenteRowChangeEvent(CType(e.Row,DocRelazioneIncidenteRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DocRelazioneIncidenteRowChangingEvent) Is Nothing) Then
                RaiseEvent DocRelazioneIncidenteRowChanging(Me, New DocRelazioneIncidenteRowChangeEvent(CType(e.Row,DocRelazioneIncidenteRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DocRelazioneIncidenteRowDeletedEvent) Is Nothing) Then
                RaiseEvent DocRelazioneIncidenteRowDeleted(Me, New DocRelazioneIncidenteRowChangeEvent(CType(e.Row,DocRelazioneIncidenteRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DocRelazioneIncidenteRowDeletingEvent) Is Nothing) Then
                RaiseEvent DocRelazioneIncidenteRowDeleting(Me, New DocRelazioneIncidenteRowChangeEvent(CType(e.Row,DocRelazioneIncidenteRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemoveDocRelazioneIncidenteRow(ByVal row As DocRelazioneIncidenteRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As adrmanDataSet = New adrmanDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "DocRelazioneIncidenteDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DocRelazioneIncidenteRigaDataTable
        Inherits Global.System.Data.TypedTableBase(Of DocRelazioneIncidenteRigaRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_DocRelazioneIncidente As Global.System.Data.DataColumn
        
        Private columnIDONU As Global.System.Data.DataColumn
        
        Private columnONU As Global.System.Data.DataColumn
        
        Private columnClasse As Global.System.Data.DataColumn
        
        Private columnGI As Global.System.Data.DataColumn
        
        Private columnNomeTecnico As Global.System.Data.DataColumn
        
        Private columnQta As Global.System.Data.DataColumn
        
        Private columnTipoContenitore_ID As Global.System.Data.DataColumn
        
        Private columnMateriale As Global.System.Data.DataColumn
        
        Private columnTipoContenitoreDifetto_ID As Global.System.Data.DataColumn
        
        Private columnOrdine As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DocRelazioneIncidenteRiga"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property GUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUID
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneIncidenteRigaRowChanging As DocRelazioneIncidenteRigaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneIncidenteRigaRowChanged As DocRelazioneIncidenteRigaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneIncidenteRigaRowDeleting As DocRelazioneIncidenteRigaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneIncidenteRigaRowDeleted As DocRelazioneIncidenteRigaRowChangeEventHandler
        
    End Class
    
End Class
