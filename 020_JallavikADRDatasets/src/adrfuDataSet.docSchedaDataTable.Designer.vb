Option Strict Off
Option Explicit On

Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docSchedaDataTable
        Inherits Global.System.Data.TypedTableBase(Of docSchedaRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NomeTecnicoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNomeTecnico
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ModTrasportoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnModTrasporto
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NaturaPericoloColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNaturaPericolo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProtIndividualeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProtIndividuale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MisureGeneraleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMisureGenerale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MisureSupplementariColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMisureSupplementari
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IncendioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIncendio
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PrimoSoccorsoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrimoSoccorso
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property InfoComplementariColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInfoComplementari
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TrasportatoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTrasportatore
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UltInformazioniColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUltInformazioni
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDCERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDCER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDONUColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDONU
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CaraPericoloColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCaraPericolo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CaraPericoloSecColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCaraPericoloSec
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LocaleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LinguaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLingua
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property dtCreazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtCreazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CodiceClassificazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodiceClassificazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DisposizioniSpecialiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpeciali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTALimitateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTALimitate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTAEsentiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTAEsenti
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CodiceRestrizioneGalleriaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodiceRestrizioneGalleria
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDP_AziendaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Azienda
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDRicercaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDRicerca
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DDTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDDT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As docSchedaRow
            Get
                Return CType(Me.Rows(index),docSchedaRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docSchedaRowChanging As docSchedaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docSchedaRowChanged As docSchedaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docSchedaRowDeleting As docSchedaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docSchedaRowDeleted As docSchedaRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AdddocSchedaRow(ByVal row As docSchedaRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AdddocSchedaRow( _
                    ByVal CI As String,  _
                    ByVal Stato As String,  _
                    ByVal dtDoc As Date,  _
                    ByVal CALVIVAN As String,  _
                    ByVal CERDS As String,  _
                    ByVal ONU As String,  _
                    ByVal ONUDS As String,  _
                    ByVal Classe As String,  _
                    ByVal GI As String,  _
                    ByVal Kemler As String,  _
                    ByVal StatoFisico As String,  _
                    ByVal Colore As String,  _
                    ByVal Odore As String,  _
                    ByVal NomeTecnico As String,  _
                    ByVal ModTrasporto As Byte,  _
                    ByVal Etichetta1 As String,  _
                    ByVal Etichetta2 As String,  _
                    ByVal Etichetta3 As String,  _
                    ByVal Etichetta4 As String,  _
                    ByVal NaturaPericolo As String,  _
                    ByVal ProtIndividuale As String,  _
                    ByVal MisureGenerale As String,  _
                    ByVal MisureSupplementari As String,  _
                    ByVal Incendio As String,  _
                    ByVal PrimoSoccorso As String,  _
                    ByVal InfoComplementari As String,  _
                    ByVal Trasportatore As String,  _
                    ByVal UltInformazioni As String,  _
                    ByVal IDCER As Integer,  _
                    ByVal IDONU As Integer,  _
                    ByVal CaraPericolo As String,  _
                    ByVal CaraPericoloSec As String,  _
                    ByVal Locale As String,  _
                    ByVal Lingua As String,  _
                    ByVal dtCreazione As Date,  _
                    ByVal CodiceClassificazione As String,  _
                    ByVal DisposizioniSpeciali As String,  _
                    ByVal QTALimitate As String,  _
                    ByVal QTAEsenti As String,  _
                    ByVal CodiceRestrizioneGalleria As String,  _
                    ByVal GUID As Global.System.Guid,  _
                    ByVal parentAziendaRowByFK_docScheda_Azienda_Guid As AziendaRow,  _
                    ByVal GUIDRicerca As Global.System.Guid,  _
                    ByVal DDT As String) As docSchedaRow
            Dim rowdocSchedaRow As docSchedaRow = CType(Me.NewRow,docSchedaRow)
            Dim columnValuesArray() As Object =  New Object() {CI, Stato, dtDoc, CALVIVAN, CERDS, ONU, ONUDS, Classe, GI, Kemler, StatoFisico, Colore, Odore, NomeTecnico, ModTrasporto, Etichetta1, Etichetta2, Etichetta3, Etichetta4, NaturaPericolo, ProtIndividuale, MisureGenerale, MisureSupplementari, Incendio, PrimoSoccorso, InfoComplementari, Trasportatore, UltInformazioni, IDCER, IDONU, CaraPericolo, CaraPericoloSec, Locale, Lingua, dtCreazione, CodiceClassificazione, DisposizioniSpeciali, QTALimitate, QTAEsenti, CodiceRestrizioneGalleria, GUID, Nothing, GUIDRicerca, DDT}
            If (Not (parentAziendaRowByFK_docScheda_Azienda_Guid) Is Nothing) Then
                columnValuesArray(41) = parentAziendaRowByFK_docScheda_Azienda_Guid(13)
            End If
            rowdocSchedaRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocSchedaRow)
            Return rowdocSchedaRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As Global.System.Guid) As docSchedaRow
            Return CType(Me.Rows.Find(New Object() {GUID}),docSchedaRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docSchedaDataTable = CType(MyBase.Clone,docSchedaDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docSchedaDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCI = MyBase.Columns("CI")
            Me.columnStato = MyBase.Columns("Stato")
            Me.columndtDoc = MyBase.Columns("dtDoc")
            Me.columnCALVIVAN = MyBase.Columns("CALVIVAN")
            Me.columnCERDS = MyBase.Columns("CERDS")
            Me.columnONU = MyBase.Columns("ONU")
            Me.columnONUDS = MyBase.Columns("ONUDS")
            Me.columnClasse = MyBase.Columns("Classe")
            Me.columnGI = MyBase.Columns("GI")
            Me.columnKemler = MyBase.Columns("Kemler")
            Me.columnStatoFisico = MyBase.Columns("StatoFisico")
            Me.columnColore = MyBase.Columns("Colore")
            Me.columnOdore = MyBase.Columns("Odore")
            Me.columnNomeTecnico = MyBase.Columns("NomeTecnico")
            Me.columnModTrasporto = MyBase.Columns("ModTrasporto")
            Me.columnEtichetta1 = MyBase.Columns("Etichetta1")
            Me.columnEtichetta2 = MyBase.Columns("Etichetta2")
            Me.columnEtichetta3 = MyBase.Columns("Etichetta3")
            Me.columnEtichetta4 = MyBase.Columns("Etichetta4")
            Me.columnNaturaPericolo = MyBase.Columns("NaturaPericolo")
            Me.columnProtIndividuale = MyBase.Columns("ProtIndividuale")
            Me.columnMisureGenerale = MyBase.Columns("MisureGenerale")
            Me.columnMisureSupplementari = MyBase.Columns("MisureSupplementari")
            Me.columnIncendio = MyBase.Columns("Incendio")
            Me.columnPrimoSoccorso = MyBase.Columns("PrimoSoccorso")
            Me.columnInfoComplementari = MyBase.Columns("InfoComplementari")
            Me.columnTrasportatore = MyBase.Columns("Trasportatore")
            Me.columnUltInformazioni = MyBase.Columns("UltInformazioni")
            Me.columnIDCER = MyBase.Columns("IDCER")
            Me.columnIDONU = MyBase.Columns("IDONU")
            Me.columnCaraPericolo = MyBase.Columns("CaraPericolo")
            Me.columnCaraPericoloSec = MyBase.Columns("CaraPericoloSec")
            Me.columnLocale = MyBase.Columns("Locale")
            Me.columnLingua = MyBase.Columns("Lingua")
            Me.columndtCreazione = MyBase.Columns("dtCreazione")
            Me.columnCodiceClassificazione = MyBase.Columns("CodiceClassificazione")
            Me.columnDisposizioniSpeciali = MyBase.Columns("DisposizioniSpeciali")
            Me.columnQTALimitate = MyBase.Columns("QTALimitate")
            Me.columnQTAEsenti = MyBase.Columns("QTAEsenti")
            Me.columnCodiceRestrizioneGalleria = MyBase.Columns("CodiceRestrizioneGalleria")
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUIDP_Azienda = MyBase.Columns("GUIDP_Azienda")
            Me.columnGUIDRicerca = MyBase.Columns("GUIDRicerca")
            Me.columnDDT = MyBase.Columns("DDT")
        End Sub
        
    End Class
    
End Class
