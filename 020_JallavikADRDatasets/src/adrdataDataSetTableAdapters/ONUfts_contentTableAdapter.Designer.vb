Namespace adrdataDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class ONUfts_contentTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SQLite.SQLiteDataAdapter
        
        Private _connection As Global.System.Data.SQLite.SQLiteConnection
        
        Private _transaction As Global.System.Data.SQLite.SQLiteTransaction
        
        Private _commandCollection() As Global.System.Data.SQLite.SQLiteCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SQLite.SQLiteDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SQLite.SQLiteConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SQLite.SQLiteCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.SQLite.SQLiteTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SQLite.SQLiteCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SQLite.SQLiteDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "ONUfts_content"
            tableMapping.ColumnMappings.Add("docid", "docid")
            tableMapping.ColumnMappings.Add("c0ID", "c0ID")
            tableMapping.ColumnMappings.Add("c1ONU", "c1ONU")
            tableMapping.ColumnMappings.Add("c2ONUDS", "c2ONUDS")
            tableMapping.ColumnMappings.Add("c3Classe", "c3Classe")
            tableMapping.ColumnMappings.Add("c4CodiceClassificazione", "c4CodiceClassificazione")
            tableMapping.ColumnMappings.Add("c5GI", "c5GI")
            tableMapping.ColumnMappings.Add("c6Kemler", "c6Kemler")
            tableMapping.ColumnMappings.Add("c7Etichetta1", "c7Etichetta1")
            tableMapping.ColumnMappings.Add("c8Etichetta2", "c8Etichetta2")
            tableMapping.ColumnMappings.Add("c9Etichetta3", "c9Etichetta3")
            tableMapping.ColumnMappings.Add("c10Etichetta4", "c10Etichetta4")
            tableMapping.ColumnMappings.Add("c11DisposizioniSpeciali", "c11DisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("c12QTALimitate", "c12QTALimitate")
            tableMapping.ColumnMappings.Add("c13QTAEsenti", "c13QTAEsenti")
            tableMapping.ColumnMappings.Add("c14ImballaggioIstruzioni", "c14ImballaggioIstruzioni")
            tableMapping.ColumnMappings.Add("c15ImballaggioDisposizioniSpeciali", "c15ImballaggioDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("c16ImballaggioDisposizioniInComune", "c16ImballaggioDisposizioniInComune")
            tableMapping.ColumnMappings.Add("c17CisterneIstruzioni", "c17CisterneIstruzioni")
            tableMapping.ColumnMappings.Add("c18CisterneDisposizioniSpeciali", "c18CisterneDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("c19CisterneADRCodice", "c19CisterneADRCodice")
            tableMapping.ColumnMappings.Add("c20CisterneADRDisposizioniSpeciali", "c20CisterneADRDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("c21VeicoliTrasportoInCisterna", "c21VeicoliTrasportoInCisterna")
            tableMapping.ColumnMappings.Add("c22CT", "c22CT")
            tableMapping.ColumnMappings.Add("c23CodiceRestrizioneGalleria", "c23CodiceRestrizioneGalleria")
            tableMapping.ColumnMappings.Add("c24DisposizioniSpecialiColli", "c24DisposizioniSpecialiColli")
            tableMapping.ColumnMappings.Add("c25DisposizioniSpecialiRinfusa", "c25DisposizioniSpecialiRinfusa")
            tableMapping.ColumnMappings.Add("c26DisposizioniSpecialiCaricoScarico", "c26DisposizioniSpecialiCaricoScarico")
            tableMapping.ColumnMappings.Add("c27DisposizioniSpecialiEsercizio", "c27DisposizioniSpecialiEsercizio")
            tableMapping.ColumnMappings.Add("c28Coefficiente", "c28Coefficiente")
            tableMapping.ColumnMappings.Add("c29QTAMax", "c29QTAMax")
            tableMapping.ColumnMappings.Add("c30Divieto", "c30Divieto")
            tableMapping.ColumnMappings.Add("c31Description", "c31Description")
            tableMapping.ColumnMappings.Add("c32IDRevisione", "c32IDRevisione")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.DeleteCommand.Connection = Me.Connection
            Me._adapter.DeleteCommand.CommandText = "DELETE FROM [main].[sqlite_default_schema].[ONUfts_content] WHERE (([docid] = @Original_docid) AND ((@IsNull_c0ID = 1 AND [c0ID] IS NULL) OR ([c0ID] = @Original_c0ID)) AND ((@IsNull_c1ONU = 1 AND [c1ONU] IS NULL) OR ([c1ONU] = @Original_c1ONU)) AND ((@IsNull_c2ONUDS = 1 AND [c2ONUDS] IS NULL) OR ([c2ONUDS] = @Original_c2ONUDS)) AND ((@IsNull_c3Classe = 1 AND [c3Classe] IS NULL) OR ([c3Classe] = @Original_c3Classe)) AND ((@IsNull_c4CodiceClassificazione = 1 AND [c4CodiceClassificazione] IS NULL) OR ([c4CodiceClassificazione] = @Original_c4CodiceClassificazione)) AND ((@IsNull_c5GI = 1 AND [c5GI] IS NULL) OR ([c5GI] = @Original_c5GI)) AND ((@IsNull_c6Kemler = 1 AND [c6Kemler] IS NULL) OR ([c6Kemler] = @Original_c6Kemler)) AND ((@IsNull_c7Etichetta1 = 1 AND [c7Etichetta1] IS NULL) OR ([c7Etichetta1] = @Original_c7Etichetta1)) AND ((@IsNull_c8Etichetta2 = 1 AND [c8Etichetta2] IS NULL) OR ([c8Etichetta2] = @Original_c8Etichetta2)) AND ((@IsNull_c9Etichetta3 = 1 AND [c9Etichetta3] IS NULL) OR ([c9Etichetta3] = @Original_c9Etichetta3)) AND ((@IsNull_c10Etichetta4 = 1 AND [c10Etichetta4] IS NULL) OR ([c10Etichetta4] = @Original_c10Etichetta4)) AND ((@IsNull_c11DisposizioniSpeciali = 1 AND [c11DisposizioniSpeciali] IS NULL) OR ([c11DisposizioniSpeciali] = @Original_c11DisposizioniSpeciali)) AND ((@IsNull_c12QTALimitate = 1 AND [c12QTALimitate] IS NULL) OR ([c12QTALimitate] = @Original_c12QTALimitate)) AND ((@IsNull_c13QTAEsenti = 1 AND [c13QTAEsenti] IS NULL) OR ([c13QTAEsenti] = @Original_c13QTAEsenti)) AND ((@IsNull_c14ImballaggioIstruzioni = 1 AND [c14ImballaggioIstruzioni] IS NULL) OR ([c14ImballaggioIstruzioni] = @Original_c14ImballaggioIstruzioni)) AND ((@IsNull_c15ImballaggioDisposizioniSpeciali = 1 AND [c15ImballaggioDisposizioniSpeciali] IS NULL) OR ([c15ImballaggioDisposizioniSpeciali] = @Original_c15ImballaggioDisposizioniSpeciali)) AND ((@IsNull_c16ImballaggioDisposizioniInComune = 1 AND [c16ImballaggioDisposizioniInComune] IS NULL) OR ([c16ImballaggioDisposizioniInComune] = @Original_c16ImballaggioDisposizioniInComune)) AND ((@IsNull_c17CisterneIstruzioni = 1 AND [c17CisterneIstruzioni] IS NULL) OR ([c17CisterneIstruzioni] = @Original_c17CisterneIstruzioni)) AND ((@IsNull_c18CisterneDisposizioniSpeciali = 1 AND [c18CisterneDisposizioniSpeciali] IS NULL) OR ([c18CisterneDisposizioniSpeciali] = @Original_c18CisterneDisposizioniSpeciali)) AND ((@IsNull_c19CisterneADRCodice = 1 AND [c19CisterneADRCodice] IS NULL) OR ([c19CisterneADRCodice] = @Original_c19CisterneADRCodice)) AND ((@IsNull_c20CisterneADRDisposizioniSpeciali = 1 AND [c20CisterneADRDisposizioniSpeciali] IS NULL) OR ([c20CisterneADRDisposizioniSpeciali] = @Original_c20CisterneADRDisposizioniSpeciali)) AND ((@IsNull_c21VeicoliTrasportoInCisterna = 1 AND [c21VeicoliTrasportoInCisterna] IS NULL) OR ([c21VeicoliTrasportoInCisterna] = @Original_c21VeicoliTrasportoInCisterna)) AND ((@IsNull_c22CT = 1 AND [c22CT] IS NULL) OR ([c22CT] = @Original_c22CT)) AND ((@IsNull_c23CodiceRestrizioneGalleria = 1 AND [c23CodiceRestrizioneGalleria] IS NULL) OR ([c23CodiceRestrizioneGalleria] = @Original_c23CodiceRestrizioneGalleria)) AND ((@IsNull_c24DisposizioniSpecialiColli = 1 AND [c24DisposizioniSpecialiColli] IS NULL) OR ([c24DisposizioniSpecialiColli] = @Original_c24DisposizioniSpecialiColli)) AND ((@IsNull_c25DisposizioniSpecialiRinfusa = 1 AND [c25DisposizioniSpecialiRinfusa] IS NULL) OR ([c25DisposizioniSpecialiRinfusa] = @Original_c25DisposizioniSpecialiRinfusa)) AND ((@IsNull_c26DisposizioniSpecialiCaricoScarico = 1 AND [c26DisposizioniSpecialiCaricoScarico] IS NULL) OR ([c26DisposizioniSpecialiCaricoScarico] = @Original_c26DisposizioniSpecialiCaricoScarico)) AND ((@IsNull_c27DisposizioniSpecialiEsercizio = 1 AND [c27DisposizioniSpecialiEsercizio] IS NULL) OR ([c27DisposizioniSpecialiEsercizio] = @Original_c27DisposizioniSpecialiEsercizio)) AND ((@IsNull_c28Coefficiente = 1 AND [c28Coefficiente] IS NULL) OR ([c28Coefficiente] = @Original_c28Coefficiente)) AND ((@IsNull_c29QTAMax = 1 AND [c29QTAMax] IS NULL) OR ([c29QTAMax] = @Original_c29QTAMax)) AND ((@IsNull_c30Divieto = 1 AND [c30Divieto] IS NULL) OR ([c30Divieto] = @Original_c30Divieto)) AND ((@IsNull_c31Description = 1 AND [c31Description] IS NULL) OR ([c31Description] = @Original_c31Description)) AND ((@IsNull_c32IDRevisione = 1 AND [c32IDRevisione] IS NULL) OR ([c32IDRevisione] = @Original_c32IDRevisione)))"
            Me._adapter.DeleteCommand.CommandType = Global.System.Data.CommandType.Text
            Dim param As Global.System.Data.SQLite.SQLiteParameter = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_docid"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "docid"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c0ID"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c0ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c0ID"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c0ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c1ONU"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c1ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c1ONU"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c1ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c2ONUDS"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c2ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c2ONUDS"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c2ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c3Classe"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c3Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c3Classe"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c3Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c4CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c4CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c5GI"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c5GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c5GI"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c5GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c6Kemler"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c6Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c6Kemler"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c6Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c7Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c7Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c8Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c8Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c9Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c9Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c10Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c10Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c11DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c11DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c12QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c12QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c13QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c13QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c14ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c14ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c17CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c17CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c19CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c19CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c22CT"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c22CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c22CT"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c22CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c28Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c28Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c29QTAMax"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c29QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c29QTAMax"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c29QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c30Divieto"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c30Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c30Divieto"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c30Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c31Description"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c31Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c31Description"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c31Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c32IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c32IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            Me._adapter.InsertCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.InsertCommand.Connection = Me.Connection
            Me._adapter.InsertCommand.CommandText = "INSERT INTO [main].[sqlite_default_schema].[ONUfts_content] ([docid], [c0ID], [c1ONU], [c2ONUDS], [c3Classe], [c4CodiceClassificazione], [c5GI], [c6Kemler], [c7Etichetta1], [c8Etichetta2], [c9Etichetta3], [c10Etichetta4], [c11DisposizioniSpeciali], [c12QTALimitate], [c13QTAEsenti], [c14ImballaggioIstruzioni], [c15ImballaggioDisposizioniSpeciali], [c16ImballaggioDisposizioniInComune], [c17CisterneIstruzioni], [c18CisterneDisposizioniSpeciali], [c19CisterneADRCodice], [c20CisterneADRDisposizioniSpeciali], [c21VeicoliTrasportoInCisterna], [c22CT], [c23CodiceRestrizioneGalleria], [c24DisposizioniSpecialiColli], [c25DisposizioniSpecialiRinfusa], [c26DisposizioniSpecialiCaricoScarico], [c27DisposizioniSpecialiEsercizio], [c28Coefficiente], [c29QTAMax], [c30Divieto], [c31Description], [c32IDRevisione]) VALUES (@docid, @c0ID, @c1ONU, @c2ONUDS, @c3Classe, @c4CodiceClassificazione, @c5GI, @c6Kemler, @c7Etichetta1, @c8Etichetta2, @c9Etichetta3, @c10Etichetta4, @c11DisposizioniSpeciali, @c12QTALimitate, @c13QTAEsenti, @c14ImballaggioIstruzioni, @c15ImballaggioDisposizioniSpeciali, @c16ImballaggioDisposizioniInComune, @c17CisterneIstruzioni, @c18CisterneDisposizioniSpeciali, @c19CisterneADRCodice, @c20CisterneADRDisposizioniSpeciali, @c21VeicoliTrasportoInCisterna, @c22CT, @c23CodiceRestrizioneGalleria, @c24DisposizioniSpecialiColli, @c25DisposizioniSpecialiRinfusa, @c26DisposizioniSpecialiCaricoScarico, @c27DisposizioniSpecialiEsercizio, @c28Coefficiente, @c29QTAMax, @c30Divieto, @c31Description, @c32IDRevisione)"
            Me._adapter.InsertCommand.CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@docid"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "docid"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c0ID"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c0ID"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c1ONU"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c1ONU"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c2ONUDS"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c2ONUDS"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c3Classe"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c3Classe"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c4CodiceClassificazione"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c5GI"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c5GI"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c6Kemler"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c6Kemler"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c7Etichetta1"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c8Etichetta2"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c9Etichetta3"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c10Etichetta4"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c11DisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c12QTALimitate"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c13QTAEsenti"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c14ImballaggioIstruzioni"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c17CisterneIstruzioni"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c19CisterneADRCodice"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c22CT"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c22CT"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c28Coefficiente"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c29QTAMax"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c29QTAMax"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c30Divieto"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c30Divieto"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c31Description"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c31Description"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c32IDRevisione"
            Me._adapter.InsertCommand.Parameters.Add(param)
            Me._adapter.UpdateCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.UpdateCommand.Connection = Me.Connection
            Me._adapter.UpdateCommand.CommandText = "UPDATE [main].[sqlite_default_schema].[ONUfts_content] SET [docid] = @docid, [c0ID] = @c0ID, [c1ONU] = @c1ONU, [c2ONUDS] = @c2ONUDS, [c3Classe] = @c3Classe, [c4CodiceClassificazione] = @c4CodiceClassificazione, [c5GI] = @c5GI, [c6Kemler] = @c6Kemler, [c7Etichetta1] = @c7Etichetta1, [c8Etichetta2] = @c8Etichetta2, [c9Etichetta3] = @c9Etichetta3, [c10Etichetta4] = @c10Etichetta4, [c11DisposizioniSpeciali] = @c11DisposizioniSpeciali, [c12QTALimitate] = @c12QTALimitate, [c13QTAEsenti] = @c13QTAEsenti, [c14ImballaggioIstruzioni] = @c14ImballaggioIstruzioni, [c15ImballaggioDisposizioniSpeciali] = @c15ImballaggioDisposizioniSpeciali, [c16ImballaggioDisposizioniInComune] = @c16ImballaggioDisposizioniInComune, [c17CisterneIstruzioni] = @c17CisterneIstruzioni, [c18CisterneDisposizioniSpeciali] = @c18CisterneDisposizioniSpeciali, [c19CisterneADRCodice] = @c19CisterneADRCodice, [c20CisterneADRDisposizioniSpeciali] = @c20CisterneADRDisposizioniSpeciali, [c21VeicoliTrasportoInCisterna] = @c21VeicoliTrasportoInCisterna, [c22CT] = @c22CT, [c23CodiceRestrizioneGalleria] = @c23CodiceRestrizioneGalleria, [c24DisposizioniSpecialiColli] = @c24DisposizioniSpecialiColli, [c25DisposizioniSpecialiRinfusa] = @c25DisposizioniSpecialiRinfusa, [c26DisposizioniSpecialiCaricoScarico] = @c26DisposizioniSpecialiCaricoScarico, [c27DisposizioniSpecialiEsercizio] = @c27DisposizioniSpecialiEsercizio, [c28Coefficiente] = @c28Coefficiente, [c29QTAMax] = @c29QTAMax, [c30Divieto] = @c30Divieto, [c31Description] = @c31Description, [c32IDRevisione] = @c32IDRevisione WHERE (([docid] = @Original_docid) AND ((@IsNull_c0ID = 1 AND [c0ID] IS NULL) OR ([c0ID] = @Original_c0ID)) AND ((@IsNull_c1ONU = 1 AND [c1ONU] IS NULL) OR ([c1ONU] = @Original_c1ONU)) AND ((@IsNull_c2ONUDS = 1 AND [c2ONUDS] IS NULL) OR ([c2ONUDS] = @Original_c2ONUDS)) AND ((@IsNull_c3Classe = 1 AND [c3Classe] IS NULL) OR ([c3Classe] = @Original_c3Classe)) AND ((@IsNull_c4CodiceClassificazione = 1 AND [c4CodiceClassificazione] IS NULL) OR ([c4CodiceClassificazione] = @Original_c4CodiceClassificazione)) AND ((@IsNull_c5GI = 1 AND [c5GI] IS NULL) OR ([c5GI] = @Original_c5GI)) AND ((@IsNull_c6Kemler = 1 AND [c6Kemler] IS NULL) OR ([c6Kemler] = @Original_c6Kemler)) AND ((@IsNull_c7Etichetta1 = 1 AND [c7Etichetta1] IS NULL) OR ([c7Etichetta1] = @Original_c7Etichetta1)) AND ((@IsNull_c8Etichetta2 = 1 AND [c8Etichetta2] IS NULL) OR ([c8Etichetta2] = @Original_c8Etichetta2)) AND ((@IsNull_c9Etichetta3 = 1 AND [c9Etichetta3] IS NULL) OR ([c9Etichetta3] = @Original_c9Etichetta3)) AND ((@IsNull_c10Etichetta4 = 1 AND [c10Etichetta4] IS NULL) OR ([c10Etichetta4] = @Original_c10Etichetta4)) AND ((@IsNull_c11DisposizioniSpeciali = 1 AND [c11DisposizioniSpeciali] IS NULL) OR ([c11DisposizioniSpeciali] = @Original_c11DisposizioniSpeciali)) AND ((@IsNull_c12QTALimitate = 1 AND [c12QTALimitate] IS NULL) OR ([c12QTALimitate] = @Original_c12QTALimitate)) AND ((@IsNull_c13QTAEsenti = 1 AND [c13QTAEsenti] IS NULL) OR ([c13QTAEsenti] = @Original_c13QTAEsenti)) AND ((@IsNull_c14ImballaggioIstruzioni = 1 AND [c14ImballaggioIstruzioni] IS NULL) OR ([c14ImballaggioIstruzioni] = @Original_c14ImballaggioIstruzioni)) AND ((@IsNull_c15ImballaggioDisposizioniSpeciali = 1 AND [c15ImballaggioDisposizioniSpeciali] IS NULL) OR ([c15ImballaggioDisposizioniSpeciali] = @Original_c15ImballaggioDisposizioniSpeciali)) AND ((@IsNull_c16ImballaggioDisposizioniInComune = 1 AND [c16ImballaggioDisposizioniInComune] IS NULL) OR ([c16ImballaggioDisposizioniInComune] = @Original_c16ImballaggioDisposizioniInComune)) AND ((@IsNull_c17CisterneIstruzioni = 1 AND [c17CisterneIstruzioni] IS NULL) OR ([c17CisterneIstruzioni] = @Original_c17CisterneIstruzioni)) AND ((@IsNull_c18CisterneDisposizioniSpeciali = 1 AND [c18CisterneDisposizioniSpeciali] IS NULL) OR ([c18CisterneDisposizioniSpeciali] = @Original_c18CisterneDisposizioniSpeciali)) AND ((@IsNull_c19CisterneADRCodice = 1 AND [c19CisterneADRCodice] IS NULL) OR ([c19CisterneADRCodice] = @Original_c19CisterneADRCodice)) AND ((@IsNull_c20CisterneADRDisposizioniSpeciali = 1 AND [c20CisterneADRDisposizioniSpeciali] IS NULL) OR ([c20CisterneADRDisposizioniSpeciali] = @Original_c20CisterneADRDisposizioniSpeciali)) AND ((@IsNull_c21VeicoliTrasportoInCisterna = 1 AND [c21VeicoliTrasportoInCisterna] IS NULL) OR ([c21VeicoliTrasportoInCisterna] = @Original_c21VeicoliTrasportoInCisterna)) AND ((@IsNull_c22CT = 1 AND [c22CT] IS NULL) OR ([c22CT] = @Original_c22CT)) AND ((@IsNull_c23CodiceRestrizioneGalleria = 1 AND [c23CodiceRestrizioneGalleria] IS NULL) OR ([c23CodiceRestrizioneGalleria] = @Original_c23CodiceRestrizioneGalleria)) AND ((@IsNull_c24DisposizioniSpecialiColli = 1 AND [c24DisposizioniSpecialiColli] IS NULL) OR ([c24DisposizioniSpecialiColli] = @Original_c24DisposizioniSpecialiColli)) AND ((@IsNull_c25DisposizioniSpecialiRinfusa = 1 AND [c25DisposizioniSpecialiRinfusa] IS NULL) OR ([c25DisposizioniSpecialiRinfusa] = @Original_c25DisposizioniSpecialiRinfusa)) AND ((@IsNull_c26DisposizioniSpecialiCaricoScarico = 1 AND [c26DisposizioniSpecialiCaricoScarico] IS NULL) OR ([c26DisposizioniSpecialiCaricoScarico] = @Original_c26DisposizioniSpecialiCaricoScarico)) AND ((@IsNull_c27DisposizioniSpecialiEsercizio = 1 AND [c27DisposizioniSpecialiEsercizio] IS NULL) OR ([c27DisposizioniSpecialiEsercizio] = @Original_c27DisposizioniSpecialiEsercizio)) AND ((@IsNull_c28Coefficiente = 1 AND [c28Coefficiente] IS NULL) OR ([c28Coefficiente] = @Original_c28Coefficiente)) AND ((@IsNull_c29QTAMax = 1 AND [c29QTAMax] IS NULL) OR ([c29QTAMax] = @Original_c29QTAMax)) AND ((@IsNull_c30Divieto = 1 AND [c30Divieto] IS NULL) OR ([c30Divieto] = @Original_c30Divieto)) AND ((@IsNull_c31Description = 1 AND [c31Description] IS NULL) OR ([c31Description] = @Original_c31Description)) AND ((@IsNull_c32IDRevisione = 1 AND [c32IDRevisione] IS NULL) OR ([c32IDRevisione] = @Original_c32IDRevisione)))"
            Me._adapter.UpdateCommand.CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@docid"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "docid"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c0ID"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c0ID"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c1ONU"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c1ONU"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c2ONUDS"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c2ONUDS"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c3Classe"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c3Classe"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c4CodiceClassificazione"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c5GI"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c5GI"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c6Kemler"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c6Kemler"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c7Etichetta1"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c8Etichetta2"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c9Etichetta3"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c10Etichetta4"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c11DisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c12QTALimitate"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c13QTAEsenti"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c14ImballaggioIstruzioni"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c17CisterneIstruzioni"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c19CisterneADRCodice"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c22CT"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c22CT"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c28Coefficiente"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c29QTAMax"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c29QTAMax"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c30Divieto"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c30Divieto"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c31Description"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c31Description"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c32IDRevisione"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_docid"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "docid"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c0ID"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c0ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c0ID"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c0ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c1ONU"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c1ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c1ONU"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c1ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c2ONUDS"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c2ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c2ONUDS"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c2ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c3Classe"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c3Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c3Classe"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c3Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c4CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c4CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c4CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c5GI"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c5GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c5GI"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c5GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c6Kemler"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c6Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c6Kemler"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c6Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c7Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c7Etichetta1"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c7Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c8Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c8Etichetta2"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c8Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c9Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c9Etichetta3"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c9Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c10Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c10Etichetta4"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c10Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c11DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c11DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c11DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c12QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c12QTALimitate"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c12QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c13QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c13QTAEsenti"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c13QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c14ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c14ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c14ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c15ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c15ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c16ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c16ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c17CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c17CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c17CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c18CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c18CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c19CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c19CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c19CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c20CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c20CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c21VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c21VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c22CT"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c22CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c22CT"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c22CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c23CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c23CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c24DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c24DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c25DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c25DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c26DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c26DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c27DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c27DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c28Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c28Coefficiente"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c28Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c29QTAMax"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c29QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c29QTAMax"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c29QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c30Divieto"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c30Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c30Divieto"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c30Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c31Description"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c31Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c31Description"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c31Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "c32IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = true
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_c32IDRevisione"
            param.DbType = Global.System.Data.DbType.Object
            param.DbType = Global.System.Data.DbType.Object
            param.SourceColumn = "c32IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SQLite.SQLiteConnection()
            Me._connection.ConnectionString = My.MySettings.Default.adrdataConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SQLite.SQLiteCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT [docid], [c0ID], [c1ONU], [c2ONUDS], [c3Classe], [c4CodiceClassificazione], [c5GI], [c6Kemler], [c7Etichetta1], [c8Etichetta2], [c9Etichetta3], [c10Etichetta4], [c11DisposizioniSpeciali], [c12QTALimitate], [c13QTAEsenti], [c14ImballaggioIstruzioni], [c15ImballaggioDisposizioniSpeciali], [c16ImballaggioDisposizioniInComune], [c17CisterneIstruzioni], [c18CisterneDisposizioniSpeciali], [c19CisterneADRCodice], [c20CisterneADRDisposizioniSpeciali], [c21VeicoliTrasportoInCisterna], [c22CT], [c23CodiceRestrizioneGalleria], [c24DisposizioniSpecialiColli], [c25DisposizioniSpecialiRinfusa], [c26DisposizioniSpecialiCaricoScarico], [c27DisposizioniSpecialiEsercizio], [c28Coefficiente], [c29QTAMax], [c30Divieto], [c31Description], [c32IDRevisione] FROM [ONUfts_content]"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As adrdataDataSet.ONUfts_contentDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As adrdataDataSet.ONUfts_contentDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As adrdataDataSet.ONUfts_contentDataTable = New adrdataDataSet.ONUfts_contentDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As adrdataDataSet.ONUfts_contentDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As adrdataDataSet) As Integer
            Return Me.Adapter.Update(dataSet, "ONUfts_content")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(dataRows)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete(ByVal Original_docid As Long, ByVal Original_c0ID As Object, ByVal Original_c1ONU As Object, ByVal Original_c2ONUDS As Object, ByVal Original_c3Classe As Object, ByVal Original_c4CodiceClassificazione As Object, ByVal Original_c5GI As Object, ByVal Original_c6Kemler As Object, ByVal Original_c7Etichetta1 As Object, ByVal Original_c8Etichetta2 As Object, ByVal Original_c9Etichetta3 As Object, ByVal Original_c10Etichetta4 As Object, ByVal Original_c11DisposizioniSpeciali As Object, ByVal Original_c12QTALimitate As Object, ByVal Original_c13QTAEsenti As Object, ByVal Original_c14ImballaggioIstruzioni As Object, ByVal Original_c15ImballaggioDisposizioniSpeciali As Object, ByVal Original_c16ImballaggioDisposizioniInComune As Object, ByVal Original_c17CisterneIstruzioni As Object, ByVal Original_c18CisterneDisposizioniSpeciali As Object, ByVal Original_c19CisterneADRCodice As Object, ByVal Original_c20CisterneADRDisposizioniSpeciali As Object, ByVal Original_c21VeicoliTrasportoInCisterna As Object, ByVal Original_c22CT As Object, ByVal Original_c23CodiceRestrizioneGalleria As Object, ByVal Original_c24DisposizioniSpecialiColli As Object, ByVal Original_c25DisposizioniSpecialiRinfusa As Object, ByVal Original_c26DisposizioniSpecialiCaricoScarico As Object, ByVal Original_c27DisposizioniSpecialiEsercizio As Object, ByVal Original_c28Coefficiente As Object, ByVal Original_c29QTAMax As Object, ByVal Original_c30Divieto As Object, ByVal Original_c31Description As Object, ByVal Original_c32IDRevisione As Object) As Integer
            Me.Adapter.DeleteCommand.Parameters(0).Value = CType(Original_docid,Long)
            If (Original_c0ID Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(1).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(1).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(2).Value = CType(Original_c0ID,Object)
            End If
            If (Original_c1ONU Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = CType(Original_c1ONU,Object)
            End If
            If (Original_c2ONUDS Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = CType(Original_c2ONUDS,Object)
            End If
            If (Original_c3Classe Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = CType(Original_c3Classe,Object)
            End If
            If (Original_c4CodiceClassificazione Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = CType(Original_c4CodiceClassificazione,Object)
            End If
            If (Original_c5GI Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = CType(Original_c5GI,Object)
            End If
            If (Original_c6Kemler Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = CType(Original_c6Kemler,Object)
            End If
            If (Original_c7Etichetta1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = CType(Original_c7Etichetta1,Object)
            End If
            If (Original_c8Etichetta2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = CType(Original_c8Etichetta2,Object)
            End If
            If (Original_c9Etichetta3 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = CType(Original_c9Etichetta3,Object)
            End If
            If (Original_c10Etichetta4 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = CType(Original_c10Etichetta4,Object)
            End If
            If (Original_c11DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = CType(Original_c11DisposizioniSpeciali,Object)
            End If
            If (Original_c12QTALimitate Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = CType(Original_c12QTALimitate,Object)
            End If
            If (Original_c13QTAEsenti Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = CType(Original_c13QTAEsenti,Object)
            End If
            If (Original_c14ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = CType(Original_c14ImballaggioIstruzioni,Object)
            End If
            If (Original_c15ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = CType(Original_c15ImballaggioDisposizioniSpeciali,Object)
            End If
            If (Original_c16ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = CType(Original_c16ImballaggioDisposizioniInComune,Object)
            End If
            If (Original_c17CisterneIstruzioni Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = CType(Original_c17CisterneIstruzioni,Object)
            End If
            If (Original_c18CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = CType(Original_c18CisterneDisposizioniSpeciali,Object)
            End If
            If (Original_c19CisterneADRCodice Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = CType(Original_c19CisterneADRCodice,Object)
            End If
            If (Original_c20CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = CType(Original_c20CisterneADRDisposizioniSpeciali,Object)
            End If
            If (Original_c21VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = CType(Original_c21VeicoliTrasportoInCisterna,Object)
            End If
            If (Original_c22CT Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = CType(Original_c22CT,Object)
            End If
            If (Original_c23CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = CType(Original_c23CodiceRestrizioneGalleria,Object)
            End If
            If (Original_c24DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = CType(Original_c24DisposizioniSpecialiColli,Object)
            End If
            If (Original_c25DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = CType(Original_c25DisposizioniSpecialiRinfusa,Object)
            End If
            If (Original_c26DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = CType(Original_c26DisposizioniSpecialiCaricoScarico,Object)
            End If
            If (Original_c27DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = CType(Original_c27DisposizioniSpecialiEsercizio,Object)
            End If
            If (Original_c28Coefficiente Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = CType(Original_c28Coefficiente,Object)
            End If
            If (Original_c29QTAMax Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = CType(Original_c29QTAMax,Object)
            End If
            If (Original_c30Divieto Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = CType(Original_c30Divieto,Object)
            End If
            If (Original_c31Description Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(63).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(63).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(64).Value = CType(Original_c31Description,Object)
            End If
            If (Original_c32IDRevisione Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(65).Value = CType(1,Object)
                Me.Adapter.DeleteCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(65).Value = CType(0,Object)
                Me.Adapter.DeleteCommand.Parameters(66).Value = CType(Original_c32IDRevisione,Object)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.DeleteCommand.Connection.State
            If ((Me.Adapter.DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.DeleteCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.DeleteCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.DeleteCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal docid As Long, ByVal c0ID As Object, ByVal c1ONU As Object, ByVal c2ONUDS As Object, ByVal c3Classe As Object, ByVal c4CodiceClassificazione As Object, ByVal c5GI As Object, ByVal c6Kemler As Object, ByVal c7Etichetta1 As Object, ByVal c8Etichetta2 As Object, ByVal c9Etichetta3 As Object, ByVal c10Etichetta4 As Object, ByVal c11DisposizioniSpeciali As Object, ByVal c12QTALimitate As Object, ByVal c13QTAEsenti As Object, ByVal c14ImballaggioIstruzioni As Object, ByVal c15ImballaggioDisposizioniSpeciali As Object, ByVal c16ImballaggioDisposizioniInComune As Object, ByVal c17CisterneIstruzioni As Object, ByVal c18CisterneDisposizioniSpeciali As Object, ByVal c19CisterneADRCodice As Object, ByVal c20CisterneADRDisposizioniSpeciali As Object, ByVal c21VeicoliTrasportoInCisterna As Object, ByVal c22CT As Object, ByVal c23CodiceRestrizioneGalleria As Object, ByVal c24DisposizioniSpecialiColli As Object, ByVal c25DisposizioniSpecialiRinfusa As Object, ByVal c26DisposizioniSpecialiCaricoScarico As Object, ByVal c27DisposizioniSpecialiEsercizio As Object, ByVal c28Coefficiente As Object, ByVal c29QTAMax As Object, ByVal c30Divieto As Object, ByVal c31Description As Object, ByVal c32IDRevisione As Object) As Integer
            Me.Adapter.InsertCommand.Parameters(0).Value = CType(docid,Long)
            If (c0ID Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(c0ID,Object)
            End If
            If (c1ONU Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(c1ONU,Object)
            End If
            If (c2ONUDS Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(c2ONUDS,Object)
            End If
            If (c3Classe Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(4).Value = CType(c3Classe,Object)
            End If
            If (c4CodiceClassificazione Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(5).Value = CType(c4CodiceClassificazione,Object)
            End If
            If (c5GI Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(6).Value = CType(c5GI,Object)
            End If
            If (c6Kemler Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(7).Value = CType(c6Kemler,Object)
            End If
            If (c7Etichetta1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(8).Value = CType(c7Etichetta1,Object)
            End If
            If (c8Etichetta2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(9).Value = CType(c8Etichetta2,Object)
            End If
            If (c9Etichetta3 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(10).Value = CType(c9Etichetta3,Object)
            End If
            If (c10Etichetta4 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(c10Etichetta4,Object)
            End If
            If (c11DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(12).Value = CType(c11DisposizioniSpeciali,Object)
            End If
            If (c12QTALimitate Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(13).Value = CType(c12QTALimitate,Object)
            End If
            If (c13QTAEsenti Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(c13QTAEsenti,Object)
            End If
            If (c14ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(c14ImballaggioIstruzioni,Object)
            End If
            If (c15ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(16).Value = CType(c15ImballaggioDisposizioniSpeciali,Object)
            End If
            If (c16ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(c16ImballaggioDisposizioniInComune,Object)
            End If
            If (c17CisterneIstruzioni Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(c17CisterneIstruzioni,Object)
            End If
            If (c18CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(c18CisterneDisposizioniSpeciali,Object)
            End If
            If (c19CisterneADRCodice Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(20).Value = CType(c19CisterneADRCodice,Object)
            End If
            If (c20CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(21).Value = CType(c20CisterneADRDisposizioniSpeciali,Object)
            End If
            If (c21VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(22).Value = CType(c21VeicoliTrasportoInCisterna,Object)
            End If
            If (c22CT Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(23).Value = CType(c22CT,Object)
            End If
            If (c23CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(c23CodiceRestrizioneGalleria,Object)
            End If
            If (c24DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(c24DisposizioniSpecialiColli,Object)
            End If
            If (c25DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(c25DisposizioniSpecialiRinfusa,Object)
            End If
            If (c26DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(c26DisposizioniSpecialiCaricoScarico,Object)
            End If
            If (c27DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(c27DisposizioniSpecialiEsercizio,Object)
            End If
            If (c28Coefficiente Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(c28Coefficiente,Object)
            End If
            If (c29QTAMax Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(c29QTAMax,Object)
            End If
            If (c30Divieto Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(c30Divieto,Object)
            End If
            If (c31Description Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(c31Description,Object)
            End If
            If (c32IDRevisione Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(33).Value = CType(c32IDRevisione,Object)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal docid As Long, ByVal c0ID As Object, ByVal c1ONU As Object, ByVal c2ONUDS As Object, ByVal c3Classe As Object, ByVal c4CodiceClassificazione As Object, ByVal c5GI As Object, ByVal c6Kemler As Object, ByVal c7Etichetta1 As Object, ByVal c8Etichetta2 As Object, ByVal c9Etichetta3 As Object, ByVal c10Etichetta4 As Object, ByVal c11DisposizioniSpeciali As Object, ByVal c12QTALimitate As Object, ByVal c13QTAEsenti As Object, ByVal c14ImballaggioIstruzioni As Object, ByVal c15ImballaggioDisposizioniSpeciali As Object, ByVal c16ImballaggioDisposizioniInComune As Object, ByVal c17CisterneIstruzioni As Object, ByVal c18CisterneDisposizioniSpeciali As Object, ByVal c19CisterneADRCodice As Object, ByVal c20CisterneADRDisposizioniSpeciali As Object, ByVal c21VeicoliTrasportoInCisterna As Object, ByVal c22CT As Object, ByVal c23CodiceRestrizioneGalleria As Object, ByVal c24DisposizioniSpecialiColli As Object, ByVal c25DisposizioniSpecialiRinfusa As Object, ByVal c26DisposizioniSpecialiCaricoScarico As Object, ByVal c27DisposizioniSpecialiEsercizio As Object, ByVal c28Coefficiente As Object, ByVal c29QTAMax As Object, ByVal c30Divieto As Object, ByVal c31Description As Object, ByVal c32IDRevisione As Object, ByVal Original_docid As Long, ByVal Original_c0ID As Object, ByVal Original_c1ONU As Object, ByVal Original_c2ONUDS As Object, ByVal Original_c3Classe As Object, ByVal Original_c4CodiceClassificazione As Object, ByVal Original_c5GI As Object, ByVal Original_c6Kemler As Object, ByVal Original_c7Etichetta1 As Object, ByVal Original_c8Etichetta2 As Object, ByVal Original_c9Etichetta3 As Object, ByVal Original_c10Etichetta4 As Object, ByVal Original_c11DisposizioniSpeciali As Object, ByVal Original_c12QTALimitate As Object, ByVal Original_c13QTAEsenti As Object, ByVal Original_c14ImballaggioIstruzioni As Object, ByVal Original_c15ImballaggioDisposizioniSpeciali As Object, ByVal Original_c16ImballaggioDisposizioniInComune As Object, ByVal Original_c17CisterneIstruzioni As Object, ByVal Original_c18CisterneDisposizioniSpeciali As Object, ByVal Original_c19CisterneADRCodice As Object, ByVal Original_c20CisterneADRDisposizioniSpeciali As Object, ByVal Original_c21VeicoliTrasportoInCisterna As Object, ByVal Original_c22CT As Object, ByVal Original_c23CodiceRestrizioneGalleria As Object, ByVal Original_c24DisposizioniSpecialiColli As Object, ByVal Original_c25DisposizioniSpecialiRinfusa As Object, ByVal Original_c26DisposizioniSpecialiCaricoScarico As Object, ByVal Original_c27DisposizioniSpecialiEsercizio As Object, ByVal Original_c28Coefficiente As Object, ByVal Original_c29QTAMax As Object, ByVal Original_c30Divieto As Object, ByVal Original_c31Description As Object, ByVal Original_c32IDRevisione As Object) As Integer
            Me.Adapter.UpdateCommand.Parameters(0).Value = CType(docid,Long)
            If (c0ID Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(1).Value = CType(c0ID,Object)
            End If
            If (c1ONU Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(2).Value = CType(c1ONU,Object)
            End If
            If (c2ONUDS Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(3).Value = CType(c2ONUDS,Object)
            End If
            If (c3Classe Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(4).Value = CType(c3Classe,Object)
            End If
            If (c4CodiceClassificazione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(5).Value = CType(c4CodiceClassificazione,Object)
            End If
            If (c5GI Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(6).Value = CType(c5GI,Object)
            End If
            If (c6Kemler Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(7).Value = CType(c6Kemler,Object)
            End If
            If (c7Etichetta1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(8).Value = CType(c7Etichetta1,Object)
            End If
            If (c8Etichetta2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(9).Value = CType(c8Etichetta2,Object)
            End If
            If (c9Etichetta3 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(10).Value = CType(c9Etichetta3,Object)
            End If
            If (c10Etichetta4 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(11).Value = CType(c10Etichetta4,Object)
            End If
            If (c11DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(12).Value = CType(c11DisposizioniSpeciali,Object)
            End If
            If (c12QTALimitate Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(13).Value = CType(c12QTALimitate,Object)
            End If
            If (c13QTAEsenti Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(14).Value = CType(c13QTAEsenti,Object)
            End If
            If (c14ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(15).Value = CType(c14ImballaggioIstruzioni,Object)
            End If
            If (c15ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(16).Value = CType(c15ImballaggioDisposizioniSpeciali,Object)
            End If
            If (c16ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(17).Value = CType(c16ImballaggioDisposizioniInComune,Object)
            End If
            If (c17CisterneIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(18).Value = CType(c17CisterneIstruzioni,Object)
            End If
            If (c18CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(19).Value = CType(c18CisterneDisposizioniSpeciali,Object)
            End If
            If (c19CisterneADRCodice Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(20).Value = CType(c19CisterneADRCodice,Object)
            End If
            If (c20CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(21).Value = CType(c20CisterneADRDisposizioniSpeciali,Object)
            End If
            If (c21VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(22).Value = CType(c21VeicoliTrasportoInCisterna,Object)
            End If
            If (c22CT Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(23).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(23).Value = CType(c22CT,Object)
            End If
            If (c23CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(24).Value = CType(c23CodiceRestrizioneGalleria,Object)
            End If
            If (c24DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(25).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(25).Value = CType(c24DisposizioniSpecialiColli,Object)
            End If
            If (c25DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(26).Value = CType(c25DisposizioniSpecialiRinfusa,Object)
            End If
            If (c26DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(27).Value = CType(c26DisposizioniSpecialiCaricoScarico,Object)
            End If
            If (c27DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(28).Value = CType(c27DisposizioniSpecialiEsercizio,Object)
            End If
            If (c28Coefficiente Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(29).Value = CType(c28Coefficiente,Object)
            End If
            If (c29QTAMax Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(30).Value = CType(c29QTAMax,Object)
            End If
            If (c30Divieto Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(31).Value = CType(c30Divieto,Object)
            End If
            If (c31Description Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(32).Value = CType(c31Description,Object)
            End If
            If (c32IDRevisione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(33).Value = CType(c32IDRevisione,Object)
            End If
            Me.Adapter.UpdateCommand.Parameters(34).Value = CType(Original_docid,Long)
            If (Original_c0ID Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(Original_c0ID,Object)
            End If
            If (Original_c1ONU Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(38).Value = CType(Original_c1ONU,Object)
            End If
            If (Original_c2ONUDS Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(39).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(39).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(40).Value = CType(Original_c2ONUDS,Object)
            End If
            If (Original_c3Classe Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(41).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(42).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(41).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(42).Value = CType(Original_c3Classe,Object)
            End If
            If (Original_c4CodiceClassificazione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(43).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(43).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(44).Value = CType(Original_c4CodiceClassificazione,Object)
            End If
            If (Original_c5GI Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(45).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(46).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(45).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(46).Value = CType(Original_c5GI,Object)
            End If
            If (Original_c6Kemler Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(47).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(48).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(47).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(48).Value = CType(Original_c6Kemler,Object)
            End If
            If (Original_c7Etichetta1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(49).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(49).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(50).Value = CType(Original_c7Etichetta1,Object)
            End If
            If (Original_c8Etichetta2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(51).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(51).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(52).Value = CType(Original_c8Etichetta2,Object)
            End If
            If (Original_c9Etichetta3 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(53).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(53).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(54).Value = CType(Original_c9Etichetta3,Object)
            End If
            If (Original_c10Etichetta4 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(55).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(55).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(56).Value = CType(Original_c10Etichetta4,Object)
            End If
            If (Original_c11DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(57).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(57).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(58).Value = CType(Original_c11DisposizioniSpeciali,Object)
            End If
            If (Original_c12QTALimitate Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(59).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(59).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(60).Value = CType(Original_c12QTALimitate,Object)
            End If
            If (Original_c13QTAEsenti Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(61).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(61).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(62).Value = CType(Original_c13QTAEsenti,Object)
            End If
            If (Original_c14ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(63).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(63).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(64).Value = CType(Original_c14ImballaggioIstruzioni,Object)
            End If
            If (Original_c15ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(65).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(65).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(66).Value = CType(Original_c15ImballaggioDisposizioniSpeciali,Object)
            End If
            If (Original_c16ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(67).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(67).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(68).Value = CType(Original_c16ImballaggioDisposizioniInComune,Object)
            End If
            If (Original_c17CisterneIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(69).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(69).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(70).Value = CType(Original_c17CisterneIstruzioni,Object)
            End If
            If (Original_c18CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(71).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(72).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(71).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(72).Value = CType(Original_c18CisterneDisposizioniSpeciali,Object)
            End If
            If (Original_c19CisterneADRCodice Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(73).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(74).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(73).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(74).Value = CType(Original_c19CisterneADRCodice,Object)
            End If
            If (Original_c20CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(75).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(76).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(75).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(76).Value = CType(Original_c20CisterneADRDisposizioniSpeciali,Object)
            End If
            If (Original_c21VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(77).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(78).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(77).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(78).Value = CType(Original_c21VeicoliTrasportoInCisterna,Object)
            End If
            If (Original_c22CT Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(79).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(80).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(79).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(80).Value = CType(Original_c22CT,Object)
            End If
            If (Original_c23CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(81).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(82).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(81).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(82).Value = CType(Original_c23CodiceRestrizioneGalleria,Object)
            End If
            If (Original_c24DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(84).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(84).Value = CType(Original_c24DisposizioniSpecialiColli,Object)
            End If
            If (Original_c25DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(86).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(86).Value = CType(Original_c25DisposizioniSpecialiRinfusa,Object)
            End If
            If (Original_c26DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(87).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(88).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(87).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(Original_c26DisposizioniSpecialiCaricoScarico,Object)
            End If
            If (Original_c27DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(89).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(90).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(89).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(Original_c27DisposizioniSpecialiEsercizio,Object)
            End If
            If (Original_c28Coefficiente Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(91).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(92).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(91).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(Original_c28Coefficiente,Object)
            End If
            If (Original_c29QTAMax Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(93).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(94).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(93).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(Original_c29QTAMax,Object)
            End If
            If (Original_c30Divieto Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(95).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(96).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(95).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(96).Value = CType(Original_c30Divieto,Object)
            End If
            If (Original_c31Description Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(97).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(98).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(97).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(98).Value = CType(Original_c31Description,Object)
            End If
            If (Original_c32IDRevisione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(99).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(100).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(99).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(100).Value = CType(Original_c32IDRevisione,Object)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.UpdateCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.UpdateCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal c0ID As Object, ByVal c1ONU As Object, ByVal c2ONUDS As Object, ByVal c3Classe As Object, ByVal c4CodiceClassificazione As Object, ByVal c5GI As Object, ByVal c6Kemler As Object, ByVal c7Etichetta1 As Object, ByVal c8Etichetta2 As Object, ByVal c9Etichetta3 As Object, ByVal c10Etichetta4 As Object, ByVal c11DisposizioniSpeciali As Object, ByVal c12QTALimitate As Object, ByVal c13QTAEsenti As Object, ByVal c14ImballaggioIstruzioni As Object, ByVal c15ImballaggioDisposizioniSpeciali As Object, ByVal c16ImballaggioDisposizioniInComune As Object, ByVal c17CisterneIstruzioni As Object, ByVal c18CisterneDisposizioniSpeciali As Object, ByVal c19CisterneADRCodice As Object, ByVal c20CisterneADRDisposizioniSpeciali As Object, ByVal c21VeicoliTrasportoInCisterna As Object, ByVal c22CT As Object, ByVal c23CodiceRestrizioneGalleria As Object, ByVal c24DisposizioniSpecialiColli As Object, ByVal c25DisposizioniSpecialiRinfusa As Object, ByVal c26DisposizioniSpecialiCaricoScarico As Object, ByVal c27DisposizioniSpecialiEsercizio As Object, ByVal c28Coefficiente As Object, ByVal c29QTAMax As Object, ByVal c30Divieto As Object, ByVal c31Description As Object, ByVal c32IDRevisione As Object, ByVal Original_docid As Long, ByVal Original_c0ID As Object, ByVal Original_c1ONU As Object, ByVal Original_c2ONUDS As Object, ByVal Original_c3Classe As Object, ByVal Original_c4CodiceClassificazione As Object, ByVal Original_c5GI As Object, ByVal Original_c6Kemler As Object, ByVal Original_c7Etichetta1 As Object, ByVal Original_c8Etichetta2 As Object, ByVal Original_c9Etichetta3 As Object, ByVal Original_c10Etichetta4 As Object, ByVal Original_c11DisposizioniSpeciali As Object, ByVal Original_c12QTALimitate As Object, ByVal Original_c13QTAEsenti As Object, ByVal Original_c14ImballaggioIstruzioni As Object, ByVal Original_c15ImballaggioDisposizioniSpeciali As Object, ByVal Original_c16ImballaggioDisposizioniInComune As Object, ByVal Original_c17CisterneIstruzioni As Object, ByVal Original_c18CisterneDisposizioniSpeciali As Object, ByVal Original_c19CisterneADRCodice As Object, ByVal Original_c20CisterneADRDisposizioniSpeciali As Object, ByVal Original_c21VeicoliTrasportoInCisterna As Object, ByVal Original_c22CT As Object, ByVal Original_c23CodiceRestrizioneGalleria As Object, ByVal Original_c24DisposizioniSpecialiColli As Object, ByVal Original_c25DisposizioniSpecialiRinfusa As Object, ByVal Original_c26DisposizioniSpecialiCaricoScarico As Object, ByVal Original_c27DisposizioniSpecialiEsercizio As Object, ByVal Original_c28Coefficiente As Object, ByVal Original_c29QTAMax As Object, ByVal Original_c30Divieto As Object, ByVal Original_c31Description As Object, ByVal Original_c32IDRevisione As Object) As Integer
            Return Me.Update(Original_docid, c0ID, c1ONU, c2ONUDS, c3Classe, c4CodiceClassificazione, c5GI, c6Kemler, c7Etichetta1, c8Etichetta2, c9Etichetta3, c10Etichetta4, c11DisposizioniSpeciali, c12QTALimitate, c13QTAEsenti, c14ImballaggioIstruzioni, c15ImballaggioDisposizioniSpeciali, c16ImballaggioDisposizioniInComune, c17CisterneIstruzioni, c18CisterneDisposizioniSpeciali, c19CisterneADRCodice, c20CisterneADRDisposizioniSpeciali, c21VeicoliTrasportoInCisterna, c22CT, c23CodiceRestrizioneGalleria, c24DisposizioniSpecialiColli, c25DisposizioniSpecialiRinfusa, c26DisposizioniSpecialiCaricoScarico, c27DisposizioniSpecialiEsercizio, c28Coefficiente, c29QTAMax, c30Divieto, c31Description, c32IDRevisione, Original_docid, Original_c0ID, Original_c1ONU, Original_c2ONUDS, Original_c3Classe, Original_c4CodiceClassificazione, Original_c5GI, Original_c6Kemler, Original_c7Etichetta1, Original_c8Etichetta2, Original_c9Etichetta3, Original_c10Etichetta4, Original_c11DisposizioniSpeciali, Original_c12QTALimitate, Original_c13QTAEsenti, Original_c14ImballaggioIstruzioni, Original_c15ImballaggioDisposizioniSpeciali, Original_c16ImballaggioDisposizioniInComune, Original_c17CisterneIstruzioni, Original_c18CisterneDisposizioniSpeciali, Original_c19CisterneADRCodice, Original_c20CisterneADRDisposizioniSpeciali, Original_c21VeicoliTrasportoInCisterna, Original_c22CT, Original_c23CodiceRestrizioneGalleria, Original_c24DisposizioniSpecialiColli, Original_c25DisposizioniSpecialiRinfusa, Original_c26DisposizioniSpecialiCaricoScarico, Original_c27DisposizioniSpecialiEsercizio, Original_c28Coefficiente, Original_c29QTAMax, Original_c30Divieto, Original_c31Description, Original_c32IDRevisione)
        End Function
    End Class
    
End Namespace
