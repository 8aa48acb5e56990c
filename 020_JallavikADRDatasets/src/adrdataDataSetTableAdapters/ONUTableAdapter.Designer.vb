Namespace adrdataDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner" & _
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class ONUTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.SQLite.SQLiteDataAdapter

        Private _connection As Global.System.Data.SQLite.SQLiteConnection

        Private _transaction As Global.System.Data.SQLite.SQLiteTransaction

        Private _commandCollection() As Global.System.Data.SQLite.SQLiteCommand

        Private _clearBeforeFill As Boolean

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Sub New()
            MyBase.New()
            Me.ClearBeforeFill = True
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SQLite.SQLiteDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Property Connection() As Global.System.Data.SQLite.SQLiteConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(ByVal value As Global.System.Data.SQLite.SQLiteConnection)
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
                        CType(Me.CommandCollection(i), Global.System.Data.SQLite.SQLiteCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Property Transaction() As Global.System.Data.SQLite.SQLiteTransaction
            Get
                Return Me._transaction
            End Get
            Set(ByVal value As Global.System.Data.SQLite.SQLiteTransaction)
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SQLite.SQLiteCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SQLite.SQLiteDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "ONU"
            tableMapping.ColumnMappings.Add("ID", "ID")
            tableMapping.ColumnMappings.Add("ONU", "ONU")
            tableMapping.ColumnMappings.Add("ONUDS", "ONUDS")
            tableMapping.ColumnMappings.Add("Classe", "Classe")
            tableMapping.ColumnMappings.Add("CodiceClassificazione", "CodiceClassificazione")
            tableMapping.ColumnMappings.Add("GI", "GI")
            tableMapping.ColumnMappings.Add("Kemler", "Kemler")
            tableMapping.ColumnMappings.Add("Etichetta1", "Etichetta1")
            tableMapping.ColumnMappings.Add("Etichetta2", "Etichetta2")
            tableMapping.ColumnMappings.Add("Etichetta3", "Etichetta3")
            tableMapping.ColumnMappings.Add("Etichetta4", "Etichetta4")
            tableMapping.ColumnMappings.Add("DisposizioniSpeciali", "DisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("QTALimitate", "QTALimitate")
            tableMapping.ColumnMappings.Add("QTAEsenti", "QTAEsenti")
            tableMapping.ColumnMappings.Add("ImballaggioIstruzioni", "ImballaggioIstruzioni")
            tableMapping.ColumnMappings.Add("ImballaggioDisposizioniSpeciali", "ImballaggioDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("ImballaggioDisposizioniInComune", "ImballaggioDisposizioniInComune")
            tableMapping.ColumnMappings.Add("CisterneIstruzioni", "CisterneIstruzioni")
            tableMapping.ColumnMappings.Add("CisterneDisposizioniSpeciali", "CisterneDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("CisterneADRCodice", "CisterneADRCodice")
            tableMapping.ColumnMappings.Add("CisterneADRDisposizioniSpeciali", "CisterneADRDisposizioniSpeciali")
            tableMapping.ColumnMappings.Add("VeicoliTrasportoInCisterna", "VeicoliTrasportoInCisterna")
            tableMapping.ColumnMappings.Add("CT", "CT")
            tableMapping.ColumnMappings.Add("CodiceRestrizioneGalleria", "CodiceRestrizioneGalleria")
            tableMapping.ColumnMappings.Add("DisposizioniSpecialiColli", "DisposizioniSpecialiColli")
            tableMapping.ColumnMappings.Add("DisposizioniSpecialiRinfusa", "DisposizioniSpecialiRinfusa")
            tableMapping.ColumnMappings.Add("DisposizioniSpecialiCaricoScarico", "DisposizioniSpecialiCaricoScarico")
            tableMapping.ColumnMappings.Add("DisposizioniSpecialiEsercizio", "DisposizioniSpecialiEsercizio")
            tableMapping.ColumnMappings.Add("Coefficiente", "Coefficiente")
            tableMapping.ColumnMappings.Add("QTAMax", "QTAMax")
            tableMapping.ColumnMappings.Add("Divieto", "Divieto")
            tableMapping.ColumnMappings.Add("Description", "Description")
            tableMapping.ColumnMappings.Add("IDRevisione", "IDRevisione")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.DeleteCommand.Connection = Me.Connection
            Me._adapter.DeleteCommand.CommandText = "DELETE FROM [main].[sqlite_default_schema].[ONU] WHERE (([ID] = @Original_ID) AND ([ONU] = @Original_ONU) AND ([ONUDS] = @Original_ONUDS) AND ((@IsNull_Classe = 1 AND [Classe] IS NULL) OR ([Classe] = @Original_Classe)) AND ((@IsNull_CodiceClassificazione = 1 AND [CodiceClassificazione] IS NULL) OR ([CodiceClassificazione] = @Original_CodiceClassificazione)) AND ((@IsNull_GI = 1 AND [GI] IS NULL) OR ([GI] = @Original_GI)) AND ((@IsNull_Kemler = 1 AND [Kemler] IS NULL) OR ([Kemler] = @Original_Kemler)) AND ((@IsNull_Etichetta1 = 1 AND [Etichetta1] IS NULL) OR ([Etichetta1] = @Original_Etichetta1)) AND ((@IsNull_Etichetta2 = 1 AND [Etichetta2] IS NULL) OR ([Etichetta2] = @Original_Etichetta2)) AND ((@IsNull_Etichetta3 = 1 AND [Etichetta3] IS NULL) OR ([Etichetta3] = @Original_Etichetta3)) AND ((@IsNull_Etichetta4 = 1 AND [Etichetta4] IS NULL) OR ([Etichetta4] = @Original_Etichetta4)) AND ((@IsNull_DisposizioniSpeciali = 1 AND [DisposizioniSpeciali] IS NULL) OR ([DisposizioniSpeciali] = @Original_DisposizioniSpeciali)) AND ((@IsNull_QTALimitate = 1 AND [QTALimitate] IS NULL) OR ([QTALimitate] = @Original_QTALimitate)) AND ((@IsNull_QTAEsenti = 1 AND [QTAEsenti] IS NULL) OR ([QTAEsenti] = @Original_QTAEsenti)) AND ((@IsNull_ImballaggioIstruzioni = 1 AND [ImballaggioIstruzioni] IS NULL) OR ([ImballaggioIstruzioni] = @Original_ImballaggioIstruzioni)) AND ((@IsNull_ImballaggioDisposizioniSpeciali = 1 AND [ImballaggioDisposizioniSpeciali] IS NULL) OR ([ImballaggioDisposizioniSpeciali] = @Original_ImballaggioDisposizioniSpeciali)) AND ((@IsNull_ImballaggioDisposizioniInComune = 1 AND [ImballaggioDisposizioniInComune] IS NULL) OR ([ImballaggioDisposizioniInComune] = @Original_ImballaggioDisposizioniInComune)) AND ((@IsNull_CisterneIstruzioni = 1 AND [CisterneIstruzioni] IS NULL) OR ([CisterneIstruzioni] = @Original_CisterneIstruzioni)) AND ((@IsNull_CisterneDisposizioniSpeciali = 1 AND [CisterneDisposizioniSpeciali] IS NULL) OR ([CisterneDisposizioniSpeciali] = @Original_CisterneDisposizioniSpeciali)) AND ((@IsNull_CisterneADRCodice = 1 AND [CisterneADRCodice] IS NULL) OR ([CisterneADRCodice] = @Original_CisterneADRCodice)) AND ((@IsNull_CisterneADRDisposizioniSpeciali = 1 AND [CisterneADRDisposizioniSpeciali] IS NULL) OR ([CisterneADRDisposizioniSpeciali] = @Original_CisterneADRDisposizioniSpeciali)) AND ((@IsNull_VeicoliTrasportoInCisterna = 1 AND [VeicoliTrasportoInCisterna] IS NULL) OR ([VeicoliTrasportoInCisterna] = @Original_VeicoliTrasportoInCisterna)) AND ((@IsNull_CT = 1 AND [CT] IS NULL) OR ([CT] = @Original_CT)) AND ((@IsNull_CodiceRestrizioneGalleria = 1 AND [CodiceRestrizioneGalleria] IS NULL) OR ([CodiceRestrizioneGalleria] = @Original_CodiceRestrizioneGalleria)) AND ((@IsNull_DisposizioniSpecialiColli = 1 AND [DisposizioniSpecialiColli] IS NULL) OR ([DisposizioniSpecialiColli] = @Original_DisposizioniSpecialiColli)) AND ((@IsNull_DisposizioniSpecialiRinfusa = 1 AND [DisposizioniSpecialiRinfusa] IS NULL) OR ([DisposizioniSpecialiRinfusa] = @Original_DisposizioniSpecialiRinfusa)) AND ((@IsNull_DisposizioniSpecialiCaricoScarico = 1 AND [DisposizioniSpecialiCaricoScarico] IS NULL) OR ([DisposizioniSpecialiCaricoScarico] = @Original_DisposizioniSpecialiCaricoScarico)) AND ((@IsNull_DisposizioniSpecialiEsercizio = 1 AND [DisposizioniSpecialiEsercizio] IS NULL) OR ([DisposizioniSpecialiEsercizio] = @Original_DisposizioniSpecialiEsercizio)) AND ((@IsNull_Coefficiente = 1 AND [Coefficiente] IS NULL) OR ([Coefficiente] = @Original_Coefficiente)) AND ((@IsNull_QTAMax = 1 AND [QTAMax] IS NULL) OR ([QTAMax] = @Original_QTAMax)) AND ((@IsNull_Divieto = 1 AND [Divieto] IS NULL) OR ([Divieto] = @Original_Divieto)) AND ((@IsNull_Description = 1 AND [Description] IS NULL) OR ([Description] = @Original_Description)) AND ((@IsNull_IDRevisione = 1 AND [IDRevisione] IS NULL) OR ([IDRevisione] = @Original_IDRevisione)))"
            Me._adapter.DeleteCommand.CommandType = Global.System.Data.CommandType.Text
            Dim param As Global.System.Data.SQLite.SQLiteParameter = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ONU"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ONUDS"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Classe"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Classe"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_GI"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_GI"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Kemler"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Kemler"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta1"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta1"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta2"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta2"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta3"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta3"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta4"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta4"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTALimitate"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTALimitate"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTAEsenti"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTAEsenti"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CT"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CT"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Coefficiente"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Coefficiente"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTAMax"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTAMax"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Divieto"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Divieto"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Description"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Description"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_IDRevisione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.DeleteCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_IDRevisione"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.DeleteCommand.Parameters.Add(param)
            Me._adapter.InsertCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.InsertCommand.Connection = Me.Connection
            Me._adapter.InsertCommand.CommandText = "INSERT INTO [main].[sqlite_default_schema].[ONU] ([ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2], [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria], [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico], [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione]) VALUES (@ID, @ONU, @ONUDS, @Classe, @CodiceClassificazione, @GI, @Kemler, @Etichetta1, @Etichetta2, @Etichetta3, @Etichetta4, @DisposizioniSpeciali, @QTALimitate, @QTAEsenti, @ImballaggioIstruzioni, @ImballaggioDisposizioniSpeciali, @ImballaggioDisposizioniInComune, @CisterneIstruzioni, @CisterneDisposizioniSpeciali, @CisterneADRCodice, @CisterneADRDisposizioniSpeciali, @VeicoliTrasportoInCisterna, @CT, @CodiceRestrizioneGalleria, @DisposizioniSpecialiColli, @DisposizioniSpecialiRinfusa, @DisposizioniSpecialiCaricoScarico, @DisposizioniSpecialiEsercizio, @Coefficiente, @QTAMax, @Divieto, @Description, @IDRevisione)"
            Me._adapter.InsertCommand.CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "ID"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONU"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONU"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONUDS"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONUDS"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Classe"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Classe"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceClassificazione"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@GI"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "GI"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Kemler"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Kemler"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta1"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta1"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta2"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta2"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta3"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta3"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta4"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta4"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTALimitate"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTALimitate"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTAEsenti"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAEsenti"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioIstruzioni"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneIstruzioni"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRCodice"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CT"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "CT"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceRestrizioneGalleria"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiColli"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Coefficiente"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Coefficiente"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTAMax"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAMax"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Divieto"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "Divieto"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Description"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Description"
            Me._adapter.InsertCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IDRevisione"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "IDRevisione"
            Me._adapter.InsertCommand.Parameters.Add(param)
            Me._adapter.UpdateCommand = New Global.System.Data.SQLite.SQLiteCommand()
            Me._adapter.UpdateCommand.Connection = Me.Connection
            Me._adapter.UpdateCommand.CommandText = "UPDATE [main].[sqlite_default_schema].[ONU] SET [ID] = @ID, [ONU] = @ONU, [ONUDS] = @ONUDS, [Classe] = @Classe, [CodiceClassificazione] = @CodiceClassificazione, [GI] = @GI, [Kemler] = @Kemler, [Etichetta1] = @Etichetta1, [Etichetta2] = @Etichetta2, [Etichetta3] = @Etichetta3, [Etichetta4] = @Etichetta4, [DisposizioniSpeciali] = @DisposizioniSpeciali, [QTALimitate] = @QTALimitate, [QTAEsenti] = @QTAEsenti, [ImballaggioIstruzioni] = @ImballaggioIstruzioni, [ImballaggioDisposizioniSpeciali] = @ImballaggioDisposizioniSpeciali, [ImballaggioDisposizioniInComune] = @ImballaggioDisposizioniInComune, [CisterneIstruzioni] = @CisterneIstruzioni, [CisterneDisposizioniSpeciali] = @CisterneDisposizioniSpeciali, [CisterneADRCodice] = @CisterneADRCodice, [CisterneADRDisposizioniSpeciali] = @CisterneADRDisposizioniSpeciali, [VeicoliTrasportoInCisterna] = @VeicoliTrasportoInCisterna, [CT] = @CT, [CodiceRestrizioneGalleria] = @CodiceRestrizioneGalleria, [DisposizioniSpecialiColli] = @DisposizioniSpecialiColli, [DisposizioniSpecialiRinfusa] = @DisposizioniSpecialiRinfusa, [DisposizioniSpecialiCaricoScarico] = @DisposizioniSpecialiCaricoScarico, [DisposizioniSpecialiEsercizio] = @DisposizioniSpecialiEsercizio, [Coefficiente] = @Coefficiente, [QTAMax] = @QTAMax, [Divieto] = @Divieto, [Description] = @Description, [IDRevisione] = @IDRevisione WHERE (([ID] = @Original_ID) AND ([ONU] = @Original_ONU) AND ([ONUDS] = @Original_ONUDS) AND ((@IsNull_Classe = 1 AND [Classe] IS NULL) OR ([Classe] = @Original_Classe)) AND ((@IsNull_CodiceClassificazione = 1 AND [CodiceClassificazione] IS NULL) OR ([CodiceClassificazione] = @Original_CodiceClassificazione)) AND ((@IsNull_GI = 1 AND [GI] IS NULL) OR ([GI] = @Original_GI)) AND ((@IsNull_Kemler = 1 AND [Kemler] IS NULL) OR ([Kemler] = @Original_Kemler)) AND ((@IsNull_Etichetta1 = 1 AND [Etichetta1] IS NULL) OR ([Etichetta1] = @Original_Etichetta1)) AND ((@IsNull_Etichetta2 = 1 AND [Etichetta2] IS NULL) OR ([Etichetta2] = @Original_Etichetta2)) AND ((@IsNull_Etichetta3 = 1 AND [Etichetta3] IS NULL) OR ([Etichetta3] = @Original_Etichetta3)) AND ((@IsNull_Etichetta4 = 1 AND [Etichetta4] IS NULL) OR ([Etichetta4] = @Original_Etichetta4)) AND ((@IsNull_DisposizioniSpeciali = 1 AND [DisposizioniSpeciali] IS NULL) OR ([DisposizioniSpeciali] = @Original_DisposizioniSpeciali)) AND ((@IsNull_QTALimitate = 1 AND [QTALimitate] IS NULL) OR ([QTALimitate] = @Original_QTALimitate)) AND ((@IsNull_QTAEsenti = 1 AND [QTAEsenti] IS NULL) OR ([QTAEsenti] = @Original_QTAEsenti)) AND ((@IsNull_ImballaggioIstruzioni = 1 AND [ImballaggioIstruzioni] IS NULL) OR ([ImballaggioIstruzioni] = @Original_ImballaggioIstruzioni)) AND ((@IsNull_ImballaggioDisposizioniSpeciali = 1 AND [ImballaggioDisposizioniSpeciali] IS NULL) OR ([ImballaggioDisposizioniSpeciali] = @Original_ImballaggioDisposizioniSpeciali)) AND ((@IsNull_ImballaggioDisposizioniInComune = 1 AND [ImballaggioDisposizioniInComune] IS NULL) OR ([ImballaggioDisposizioniInComune] = @Original_ImballaggioDisposizioniInComune)) AND ((@IsNull_CisterneIstruzioni = 1 AND [CisterneIstruzioni] IS NULL) OR ([CisterneIstruzioni] = @Original_CisterneIstruzioni)) AND ((@IsNull_CisterneDisposizioniSpeciali = 1 AND [CisterneDisposizioniSpeciali] IS NULL) OR ([CisterneDisposizioniSpeciali] = @Original_CisterneDisposizioniSpeciali)) AND ((@IsNull_CisterneADRCodice = 1 AND [CisterneADRCodice] IS NULL) OR ([CisterneADRCodice] = @Original_CisterneADRCodice)) AND ((@IsNull_CisterneADRDisposizioniSpeciali = 1 AND [CisterneADRDisposizioniSpeciali] IS NULL) OR ([CisterneADRDisposizioniSpeciali] = @Original_CisterneADRDisposizioniSpeciali)) AND ((@IsNull_VeicoliTrasportoInCisterna = 1 AND [VeicoliTrasportoInCisterna] IS NULL) OR ([VeicoliTrasportoInCisterna] = @Original_VeicoliTrasportoInCisterna)) AND ((@IsNull_CT = 1 AND [CT] IS NULL) OR ([CT] = @Original_CT)) AND ((@IsNull_CodiceRestrizioneGalleria = 1 AND [CodiceRestrizioneGalleria] IS NULL) OR ([CodiceRestrizioneGalleria] = @Original_CodiceRestrizioneGalleria)) AND ((@IsNull_DisposizioniSpecialiColli = 1 AND [DisposizioniSpecialiColli] IS NULL) OR ([DisposizioniSpecialiColli] = @Original_DisposizioniSpecialiColli)) AND ((@IsNull_DisposizioniSpecialiRinfusa = 1 AND [DisposizioniSpecialiRinfusa] IS NULL) OR ([DisposizioniSpecialiRinfusa] = @Original_DisposizioniSpecialiRinfusa)) AND ((@IsNull_DisposizioniSpecialiCaricoScarico = 1 AND [DisposizioniSpecialiCaricoScarico] IS NULL) OR ([DisposizioniSpecialiCaricoScarico] = @Original_DisposizioniSpecialiCaricoScarico)) AND ((@IsNull_DisposizioniSpecialiEsercizio = 1 AND [DisposizioniSpecialiEsercizio] IS NULL) OR ([DisposizioniSpecialiEsercizio] = @Original_DisposizioniSpecialiEsercizio)) AND ((@IsNull_Coefficiente = 1 AND [Coefficiente] IS NULL) OR ([Coefficiente] = @Original_Coefficiente)) AND ((@IsNull_QTAMax = 1 AND [QTAMax] IS NULL) OR ([QTAMax] = @Original_QTAMax)) AND ((@IsNull_Divieto = 1 AND [Divieto] IS NULL) OR ([Divieto] = @Original_Divieto)) AND ((@IsNull_Description = 1 AND [Description] IS NULL) OR ([Description] = @Original_Description)) AND ((@IsNull_IDRevisione = 1 AND [IDRevisione] IS NULL) OR ([IDRevisione] = @Original_IDRevisione)))"
            Me._adapter.UpdateCommand.CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "ID"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONU"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONU"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONUDS"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONUDS"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Classe"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Classe"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceClassificazione"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@GI"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "GI"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Kemler"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Kemler"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta1"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta1"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta2"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta2"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta3"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta3"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Etichetta4"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta4"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTALimitate"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTALimitate"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTAEsenti"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAEsenti"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioIstruzioni"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneIstruzioni"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRCodice"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CT"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "CT"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceRestrizioneGalleria"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiColli"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Coefficiente"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Coefficiente"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@QTAMax"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAMax"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Divieto"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "Divieto"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Description"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Description"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IDRevisione"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "IDRevisione"
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "ID"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ONU"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONU"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ONUDS"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ONUDS"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Classe"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Classe"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Classe"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CodiceClassificazione"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceClassificazione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_GI"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_GI"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "GI"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Kemler"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Kemler"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Kemler"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta1"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta1"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta1"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta2"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta2"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta2"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta3"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta3"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta3"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Etichetta4"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Etichetta4"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Etichetta4"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTALimitate"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTALimitate"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTALimitate"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTAEsenti"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTAEsenti"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAEsenti"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_ImballaggioDisposizioniInComune"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "ImballaggioDisposizioniInComune"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneIstruzioni"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneIstruzioni"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneADRCodice"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRCodice"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CisterneADRDisposizioniSpeciali"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CisterneADRDisposizioniSpeciali"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_VeicoliTrasportoInCisterna"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "VeicoliTrasportoInCisterna"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CT"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CT"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "CT"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_CodiceRestrizioneGalleria"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "CodiceRestrizioneGalleria"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiColli"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiColli"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiRinfusa"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiRinfusa"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiCaricoScarico"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiCaricoScarico"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_DisposizioniSpecialiEsercizio"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "DisposizioniSpecialiEsercizio"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Coefficiente"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Coefficiente"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Coefficiente"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_QTAMax"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_QTAMax"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "QTAMax"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Divieto"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Divieto"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "Divieto"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_Description"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_Description"
            param.DbType = Global.System.Data.DbType.[String]
            param.SourceColumn = "Description"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@IsNull_IDRevisione"
            param.DbType = Global.System.Data.DbType.Int32
            param.DbType = Global.System.Data.DbType.Int32
            param.SourceColumn = "IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            param.SourceColumnNullMapping = True
            Me._adapter.UpdateCommand.Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Original_IDRevisione"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.SourceColumn = "IDRevisione"
            param.SourceVersion = Global.System.Data.DataRowVersion.Original
            Me._adapter.UpdateCommand.Parameters.Add(param)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SQLite.SQLiteConnection()
            Me._connection.ConnectionString = My.MySettings.Default.adrdataConnectionString
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SQLite.SQLiteCommand(6) {}
            Me._commandCollection(0) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT [ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2], [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria], [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico], [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione] FROM [ONU]"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(1).Connection = Me.Connection
            Me._commandCollection(1).CommandText = "SELECT        ONU.ID, ONU.ONU, ONU.ONUDS, ONU.Classe, ONU.CodiceClassificazione, ONU.GI, ONU.Kemler, ONU.Etichetta1, ONU.Etichetta2, ONU.Etichetta3, ONU.Etichetta4, ONU.DisposizioniSpeciali, ONU.QTALimitate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.QTAEsenti, ONU.ImballaggioIstruzioni, ONU.ImballaggioDisposizioniSpeciali, ONU.ImballaggioDisposizioniInComune, ONU.CisterneIstruzioni, ONU.CisterneDisposizioniSpeciali, ONU.CisterneADRCodice, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.CisterneADRDisposizioniSpeciali, ONU.VeicoliTrasportoInCisterna, ONU.CT, ONU.CodiceRestrizioneGalleria, ONU.DisposizioniSpecialiColli, ONU.DisposizioniSpecialiRinfusa, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.DisposizioniSpecialiCaricoScarico, ONU.DisposizioniSpecialiEsercizio, ONU.Coefficiente, ONU.QTAMax, ONU.Divieto, ONU.Description, ONU.IDRevisione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "FROM            ONU INNER JOIN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         adrCERONU ON ONU.ONU = adrCERONU.ONU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "WHERE        (adrCERONU.IDP_CERID = @CERID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "ORDER BY ONU.Classe, ONU.ONU, ONU.GI"
            Me._commandCollection(1).CommandType = Global.System.Data.CommandType.Text
            Dim param As Global.System.Data.SQLite.SQLiteParameter = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CERID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_CERID"
            Me._commandCollection(1).Parameters.Add(param)
            Me._commandCollection(2) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(2).Connection = Me.Connection
            Me._commandCollection(2).CommandText = "SELECT        ONU.ID, ONU.ONU, ONU.ONUDS, ONU.Classe, ONU.CodiceClassificazione, ONU.GI, ONU.Kemler, ONU.Etichetta1, ONU.Etichetta2, ONU.Etichetta3, ONU.Etichetta4, ONU.DisposizioniSpeciali, ONU.QTALimitate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.QTAEsenti, ONU.ImballaggioIstruzioni, ONU.ImballaggioDisposizioniSpeciali, ONU.ImballaggioDisposizioniInComune, ONU.CisterneIstruzioni, ONU.CisterneDisposizioniSpeciali, ONU.CisterneADRCodice, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.CisterneADRDisposizioniSpeciali, ONU.VeicoliTrasportoInCisterna, ONU.CT, ONU.CodiceRestrizioneGalleria, ONU.DisposizioniSpecialiColli, ONU.DisposizioniSpecialiRinfusa, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.DisposizioniSpecialiCaricoScarico, ONU.DisposizioniSpecialiEsercizio, ONU.Coefficiente, ONU.QTAMax, ONU.Divieto, ONU.Description, ONU.IDRevisione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "FROM            ONU INNER JOIN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         adrCERONU ON ONU.ONU = adrCERONU.ONU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "WHERE        (adrCERONU.IDP_CERID = @CERID) AND (adrCERONU.IDP_Pericolo = @PericoloID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "ORDER BY ONU.Classe, ONU.ONU, ONU.GI"
            Me._commandCollection(2).CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CERID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_CERID"
            Me._commandCollection(2).Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@PericoloID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_Pericolo"
            Me._commandCollection(2).Parameters.Add(param)
            Me._commandCollection(3) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(3).Connection = Me.Connection
            Me._commandCollection(3).CommandText = "SELECT        ONU.ID, ONU.ONU, ONU.ONUDS, ONU.Classe, ONU.CodiceClassificazione, ONU.GI, ONU.Kemler, ONU.Etichetta1, ONU.Etichetta2, ONU.Etichetta3, ONU.Etichetta4, ONU.DisposizioniSpeciali, ONU.QTALimitate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.QTAEsenti, ONU.ImballaggioIstruzioni, ONU.ImballaggioDisposizioniSpeciali, ONU.ImballaggioDisposizioniInComune, ONU.CisterneIstruzioni, ONU.CisterneDisposizioniSpeciali, ONU.CisterneADRCodice, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.CisterneADRDisposizioniSpeciali, ONU.VeicoliTrasportoInCisterna, ONU.CT, ONU.CodiceRestrizioneGalleria, ONU.DisposizioniSpecialiColli, ONU.DisposizioniSpecialiRinfusa, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.DisposizioniSpecialiCaricoScarico, ONU.DisposizioniSpecialiEsercizio, ONU.Coefficiente, ONU.QTAMax, ONU.Divieto, ONU.Description, ONU.IDRevisione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "FROM            ONU INNER JOIN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         adrCERONU ON ONU.ONU = adrCERONU.ONU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "WHERE        (adrCERONU.IDP_CERID = @CERID) AND (adrCERONU.StatoFisico = @StatoFisico)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "ORDER BY ONU.Classe, ONU.ONU, ONU.GI"
            Me._commandCollection(3).CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CERID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_CERID"
            Me._commandCollection(3).Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@StatoFisico"
            param.DbType = Global.System.Data.DbType.[String]
            param.Size = 2147483647
            param.SourceColumn = "StatoFisico"
            Me._commandCollection(3).Parameters.Add(param)
            Me._commandCollection(4) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(4).Connection = Me.Connection
            Me._commandCollection(4).CommandText = "SELECT        ONU.ID, ONU.ONU, ONU.ONUDS, ONU.Classe, ONU.CodiceClassificazione, ONU.GI, ONU.Kemler, ONU.Etichetta1, ONU.Etichetta2, ONU.Etichetta3, ONU.Etichetta4, ONU.DisposizioniSpeciali, ONU.QTALimitate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.QTAEsenti, ONU.ImballaggioIstruzioni, ONU.ImballaggioDisposizioniSpeciali, ONU.ImballaggioDisposizioniInComune, ONU.CisterneIstruzioni, ONU.CisterneDisposizioniSpeciali, ONU.CisterneADRCodice, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.CisterneADRDisposizioniSpeciali, ONU.VeicoliTrasportoInCisterna, ONU.CT, ONU.CodiceRestrizioneGalleria, ONU.DisposizioniSpecialiColli, ONU.DisposizioniSpecialiRinfusa, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         ONU.DisposizioniSpecialiCaricoScarico, ONU.DisposizioniSpecialiEsercizio, ONU.Coefficiente, ONU.QTAMax, ONU.Divieto, ONU.Description, ONU.IDRevisione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "FROM            ONU INNER JOIN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "                         adrCERONU ON ONU.ONU = adrCERONU.ONU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "WHERE        (adrCERONU.IDP_CERID = @CERID) AND (adrCERONU.StatoFisico = @StatoFisico) AND (adrCERONU.IDP_Pericolo = @PericoloID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "ORDER BY ONU.Classe, ONU.ONU, ONU.GI"
            Me._commandCollection(4).CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@CERID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_CERID"
            Me._commandCollection(4).Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@StatoFisico"
            param.DbType = Global.System.Data.DbType.[String]
            param.Size = 2147483647
            param.SourceColumn = "StatoFisico"
            Me._commandCollection(4).Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@PericoloID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "IDP_Pericolo"
            Me._commandCollection(4).Parameters.Add(param)
            Me._commandCollection(5) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(5).Connection = Me.Connection
            Me._commandCollection(5).CommandText = "SELECT [ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2], [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria], [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico], [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione] FROM [ONU] WHERE [ID] = @ONUID"
            Me._commandCollection(5).CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONUID"
            param.DbType = Global.System.Data.DbType.Int64
            param.DbType = Global.System.Data.DbType.Int64
            param.Size = 8
            param.SourceColumn = "ID"
            Me._commandCollection(5).Parameters.Add(param)
            Me._commandCollection(6) = New Global.System.Data.SQLite.SQLiteCommand()
            Me._commandCollection(6).Connection = Me.Connection
            Me._commandCollection(6).CommandText = "SELECT [ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2], [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria], [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico], [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione] FROM [ONU]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "WHERE [ONU] = @ONU AND [Classe] = @Classe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "ORDER BY Classe, ONU, GI"
            Me._commandCollection(6).CommandType = Global.System.Data.CommandType.Text
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@ONU"
            param.DbType = Global.System.Data.DbType.[String]
            param.Size = 2147483647
            param.SourceColumn = "ONU"
            Me._commandCollection(6).Parameters.Add(param)
            param = New Global.System.Data.SQLite.SQLiteParameter()
            param.ParameterName = "@Classe"
            param.DbType = Global.System.Data.DbType.[String]
            param.Size = 2147483647
            param.SourceColumn = "Classe"
            Me._commandCollection(6).Parameters.Add(param)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, True)> _
        Public Overloads Overridable Function Fill(ByVal dataTable As adrdataDataSet.ONUDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], True)> _
        Public Overloads Overridable Function GetData() As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByCERID(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal CERID As Long) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByCERID(ByVal CERID As Long) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByCERIDPericoloID(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal CERID As Long, ByVal PericoloID As Long) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            Me.Adapter.SelectCommand.Parameters(1).Value = CType(PericoloID, Long)
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByCERIDPericoloID(ByVal CERID As Long, ByVal PericoloID As Long) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            Me.Adapter.SelectCommand.Parameters(1).Value = CType(PericoloID, Long)
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByCERIDStatoFisico(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal CERID As Long, ByVal StatoFisico As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            If (StatoFisico Is Nothing) Then
                Throw New Global.System.ArgumentNullException("StatoFisico")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(StatoFisico, String)
            End If
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByCERIDStatoFisico(ByVal CERID As Long, ByVal StatoFisico As String) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            If (StatoFisico Is Nothing) Then
                Throw New Global.System.ArgumentNullException("StatoFisico")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(StatoFisico, String)
            End If
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByCERIDStatoFisicoPericoloID(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal CERID As Long, ByVal StatoFisico As String, ByVal PericoloID As Long) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            If (StatoFisico Is Nothing) Then
                Throw New Global.System.ArgumentNullException("StatoFisico")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(StatoFisico, String)
            End If
            Me.Adapter.SelectCommand.Parameters(2).Value = CType(PericoloID, Long)
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByCERIDStatoFisicoPericoloID(ByVal CERID As Long, ByVal StatoFisico As String, ByVal PericoloID As Long) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(CERID, Long)
            If (StatoFisico Is Nothing) Then
                Throw New Global.System.ArgumentNullException("StatoFisico")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(StatoFisico, String)
            End If
            Me.Adapter.SelectCommand.Parameters(2).Value = CType(PericoloID, Long)
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByID(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal ONUID As Long) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(ONUID, Long)
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByID(ByVal ONUID As Long) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(ONUID, Long)
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)> _
        Public Overloads Overridable Function FillByONUClasse(ByVal dataTable As adrdataDataSet.ONUDataTable, ByVal ONU As String, ByVal Classe As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            If (ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONU")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(ONU, String)
            End If
            If (Classe Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(Classe, String)
            End If
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)> _
        Public Overloads Overridable Function GetDataByONUClasse(ByVal ONU As String, ByVal Classe As String) As adrdataDataSet.ONUDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            If (ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONU")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(ONU, String)
            End If
            If (Classe Is Nothing) Then
                Me.Adapter.SelectCommand.Parameters(1).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(Classe, String)
            End If
            Dim dataTable As adrdataDataSet.ONUDataTable = New adrdataDataSet.ONUDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
        Public Overloads Overridable Function Update(ByVal dataTable As adrdataDataSet.ONUDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
        Public Overloads Overridable Function Update(ByVal dataSet As adrdataDataSet) As Integer
            Return Me.Adapter.Update(dataSet, "ONU")
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
        Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
        Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(dataRows)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, True)> _
        Public Overloads Overridable Function Delete(ByVal Original_ID As Long, ByVal Original_ONU As String, ByVal Original_ONUDS As String, ByVal Original_Classe As String, ByVal Original_CodiceClassificazione As String, ByVal Original_GI As String, ByVal Original_Kemler As String, ByVal Original_Etichetta1 As String, ByVal Original_Etichetta2 As String, ByVal Original_Etichetta3 As String, ByVal Original_Etichetta4 As String, ByVal Original_DisposizioniSpeciali As String, ByVal Original_QTALimitate As String, ByVal Original_QTAEsenti As String, ByVal Original_ImballaggioIstruzioni As String, ByVal Original_ImballaggioDisposizioniSpeciali As String, ByVal Original_ImballaggioDisposizioniInComune As String, ByVal Original_CisterneIstruzioni As String, ByVal Original_CisterneDisposizioniSpeciali As String, ByVal Original_CisterneADRCodice As String, ByVal Original_CisterneADRDisposizioniSpeciali As String, ByVal Original_VeicoliTrasportoInCisterna As String, ByVal Original_CT As Global.System.Nullable(Of Long), ByVal Original_CodiceRestrizioneGalleria As String, ByVal Original_DisposizioniSpecialiColli As String, ByVal Original_DisposizioniSpecialiRinfusa As String, ByVal Original_DisposizioniSpecialiCaricoScarico As String, ByVal Original_DisposizioniSpecialiEsercizio As String, ByVal Original_Coefficiente As String, ByVal Original_QTAMax As String, ByVal Original_Divieto As Global.System.Nullable(Of Long), ByVal Original_Description As String, ByVal Original_IDRevisione As Global.System.Nullable(Of Long)) As Integer
            Me.Adapter.DeleteCommand.Parameters(0).Value = CType(Original_ID, Long)
            If (Original_ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_ONU")
            Else
                Me.Adapter.DeleteCommand.Parameters(1).Value = CType(Original_ONU, String)
            End If
            If (Original_ONUDS Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_ONUDS")
            Else
                Me.Adapter.DeleteCommand.Parameters(2).Value = CType(Original_ONUDS, String)
            End If
            If (Original_Classe Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(3).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(4).Value = CType(Original_Classe, String)
            End If
            If (Original_CodiceClassificazione Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(5).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(6).Value = CType(Original_CodiceClassificazione, String)
            End If
            If (Original_GI Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(7).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(8).Value = CType(Original_GI, String)
            End If
            If (Original_Kemler Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(9).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(10).Value = CType(Original_Kemler, String)
            End If
            If (Original_Etichetta1 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(11).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(12).Value = CType(Original_Etichetta1, String)
            End If
            If (Original_Etichetta2 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(13).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(14).Value = CType(Original_Etichetta2, String)
            End If
            If (Original_Etichetta3 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(15).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(16).Value = CType(Original_Etichetta3, String)
            End If
            If (Original_Etichetta4 Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(17).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(18).Value = CType(Original_Etichetta4, String)
            End If
            If (Original_DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(19).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(20).Value = CType(Original_DisposizioniSpeciali, String)
            End If
            If (Original_QTALimitate Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(21).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(22).Value = CType(Original_QTALimitate, String)
            End If
            If (Original_QTAEsenti Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(23).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(24).Value = CType(Original_QTAEsenti, String)
            End If
            If (Original_ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(25).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(26).Value = CType(Original_ImballaggioIstruzioni, String)
            End If
            If (Original_ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(27).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(28).Value = CType(Original_ImballaggioDisposizioniSpeciali, String)
            End If
            If (Original_ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(29).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(30).Value = CType(Original_ImballaggioDisposizioniInComune, String)
            End If
            If (Original_CisterneIstruzioni Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(31).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(32).Value = CType(Original_CisterneIstruzioni, String)
            End If
            If (Original_CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(33).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(34).Value = CType(Original_CisterneDisposizioniSpeciali, String)
            End If
            If (Original_CisterneADRCodice Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(35).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(36).Value = CType(Original_CisterneADRCodice, String)
            End If
            If (Original_CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(37).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(38).Value = CType(Original_CisterneADRDisposizioniSpeciali, String)
            End If
            If (Original_VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(39).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(40).Value = CType(Original_VeicoliTrasportoInCisterna, String)
            End If
            If (Original_CT.HasValue = True) Then
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = CType(Original_CT.Value, Long)
            Else
                Me.Adapter.DeleteCommand.Parameters(41).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(42).Value = Global.System.DBNull.Value
            End If
            If (Original_CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(43).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(44).Value = CType(Original_CodiceRestrizioneGalleria, String)
            End If
            If (Original_DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(45).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(46).Value = CType(Original_DisposizioniSpecialiColli, String)
            End If
            If (Original_DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(47).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(48).Value = CType(Original_DisposizioniSpecialiRinfusa, String)
            End If
            If (Original_DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(49).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(50).Value = CType(Original_DisposizioniSpecialiCaricoScarico, String)
            End If
            If (Original_DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(51).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(52).Value = CType(Original_DisposizioniSpecialiEsercizio, String)
            End If
            If (Original_Coefficiente Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(53).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(54).Value = CType(Original_Coefficiente, String)
            End If
            If (Original_QTAMax Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(55).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(56).Value = CType(Original_QTAMax, String)
            End If
            If (Original_Divieto.HasValue = True) Then
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = CType(Original_Divieto.Value, Long)
            Else
                Me.Adapter.DeleteCommand.Parameters(57).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(58).Value = Global.System.DBNull.Value
            End If
            If (Original_Description Is Nothing) Then
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.DeleteCommand.Parameters(59).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(60).Value = CType(Original_Description, String)
            End If
            If (Original_IDRevisione.HasValue = True) Then
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(0, Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = CType(Original_IDRevisione.Value, Long)
            Else
                Me.Adapter.DeleteCommand.Parameters(61).Value = CType(1, Object)
                Me.Adapter.DeleteCommand.Parameters(62).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.DeleteCommand.Connection.State
            If ((Me.Adapter.DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open) _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.DeleteCommand.Connection.Open()
            End If
            Try
                Dim returnValue As Integer = Me.Adapter.DeleteCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.DeleteCommand.Connection.Close()
                End If
            End Try
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, True)> _
        Public Overloads Overridable Function Insert(ByVal ID As Long, ByVal ONU As String, ByVal ONUDS As String, ByVal Classe As String, ByVal CodiceClassificazione As String, ByVal GI As String, ByVal Kemler As String, ByVal Etichetta1 As String, ByVal Etichetta2 As String, ByVal Etichetta3 As String, ByVal Etichetta4 As String, ByVal DisposizioniSpeciali As String, ByVal QTALimitate As String, ByVal QTAEsenti As String, ByVal ImballaggioIstruzioni As String, ByVal ImballaggioDisposizioniSpeciali As String, ByVal ImballaggioDisposizioniInComune As String, ByVal CisterneIstruzioni As String, ByVal CisterneDisposizioniSpeciali As String, ByVal CisterneADRCodice As String, ByVal CisterneADRDisposizioniSpeciali As String, ByVal VeicoliTrasportoInCisterna As String, ByVal CT As Global.System.Nullable(Of Long), ByVal CodiceRestrizioneGalleria As String, ByVal DisposizioniSpecialiColli As String, ByVal DisposizioniSpecialiRinfusa As String, ByVal DisposizioniSpecialiCaricoScarico As String, ByVal DisposizioniSpecialiEsercizio As String, ByVal Coefficiente As String, ByVal QTAMax As String, ByVal Divieto As Global.System.Nullable(Of Long), ByVal Description As String, ByVal IDRevisione As Global.System.Nullable(Of Long)) As Integer
            Me.Adapter.InsertCommand.Parameters(0).Value = CType(ID, Long)
            If (ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONU")
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(ONU, String)
            End If
            If (ONUDS Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONUDS")
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(ONUDS, String)
            End If
            If (Classe Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(Classe, String)
            End If
            If (CodiceClassificazione Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(4).Value = CType(CodiceClassificazione, String)
            End If
            If (GI Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(5).Value = CType(GI, String)
            End If
            If (Kemler Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(6).Value = CType(Kemler, String)
            End If
            If (Etichetta1 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(7).Value = CType(Etichetta1, String)
            End If
            If (Etichetta2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(8).Value = CType(Etichetta2, String)
            End If
            If (Etichetta3 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(9).Value = CType(Etichetta3, String)
            End If
            If (Etichetta4 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(10).Value = CType(Etichetta4, String)
            End If
            If (DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(DisposizioniSpeciali, String)
            End If
            If (QTALimitate Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(12).Value = CType(QTALimitate, String)
            End If
            If (QTAEsenti Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(13).Value = CType(QTAEsenti, String)
            End If
            If (ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(ImballaggioIstruzioni, String)
            End If
            If (ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(ImballaggioDisposizioniSpeciali, String)
            End If
            If (ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(16).Value = CType(ImballaggioDisposizioniInComune, String)
            End If
            If (CisterneIstruzioni Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(CisterneIstruzioni, String)
            End If
            If (CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(CisterneDisposizioniSpeciali, String)
            End If
            If (CisterneADRCodice Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(CisterneADRCodice, String)
            End If
            If (CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(20).Value = CType(CisterneADRDisposizioniSpeciali, String)
            End If
            If (VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(21).Value = CType(VeicoliTrasportoInCisterna, String)
            End If
            If (CT.HasValue = True) Then
                Me.Adapter.InsertCommand.Parameters(22).Value = CType(CT.Value, Long)
            Else
                Me.Adapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
            End If
            If (CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(23).Value = CType(CodiceRestrizioneGalleria, String)
            End If
            If (DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(DisposizioniSpecialiColli, String)
            End If
            If (DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(DisposizioniSpecialiRinfusa, String)
            End If
            If (DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(DisposizioniSpecialiCaricoScarico, String)
            End If
            If (DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(DisposizioniSpecialiEsercizio, String)
            End If
            If (Coefficiente Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(Coefficiente, String)
            End If
            If (QTAMax Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(QTAMax, String)
            End If
            If (Divieto.HasValue = True) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(Divieto.Value, Long)
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            End If
            If (Description Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(Description, String)
            End If
            If (IDRevisione.HasValue = True) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(IDRevisione.Value, Long)
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open) _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open()
            End If
            Try
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close()
                End If
            End Try
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, True)> _
        Public Overloads Overridable Function Update(ByVal ID As Long, ByVal ONU As String, ByVal ONUDS As String, ByVal Classe As String, ByVal CodiceClassificazione As String, ByVal GI As String, ByVal Kemler As String, ByVal Etichetta1 As String, ByVal Etichetta2 As String, ByVal Etichetta3 As String, ByVal Etichetta4 As String, ByVal DisposizioniSpeciali As String, ByVal QTALimitate As String, ByVal QTAEsenti As String, ByVal ImballaggioIstruzioni As String, ByVal ImballaggioDisposizioniSpeciali As String, ByVal ImballaggioDisposizioniInComune As String, ByVal CisterneIstruzioni As String, ByVal CisterneDisposizioniSpeciali As String, ByVal CisterneADRCodice As String, ByVal CisterneADRDisposizioniSpeciali As String, ByVal VeicoliTrasportoInCisterna As String, ByVal CT As Global.System.Nullable(Of Long), ByVal CodiceRestrizioneGalleria As String, ByVal DisposizioniSpecialiColli As String, ByVal DisposizioniSpecialiRinfusa As String, ByVal DisposizioniSpecialiCaricoScarico As String, ByVal DisposizioniSpecialiEsercizio As String, ByVal Coefficiente As String, ByVal QTAMax As String, ByVal Divieto As Global.System.Nullable(Of Long), ByVal Description As String, ByVal IDRevisione As Global.System.Nullable(Of Long), ByVal Original_ID As Long, ByVal Original_ONU As String, ByVal Original_ONUDS As String, ByVal Original_Classe As String, ByVal Original_CodiceClassificazione As String, ByVal Original_GI As String, ByVal Original_Kemler As String, ByVal Original_Etichetta1 As String, ByVal Original_Etichetta2 As String, ByVal Original_Etichetta3 As String, ByVal Original_Etichetta4 As String, ByVal Original_DisposizioniSpeciali As String, ByVal Original_QTALimitate As String, ByVal Original_QTAEsenti As String, ByVal Original_ImballaggioIstruzioni As String, ByVal Original_ImballaggioDisposizioniSpeciali As String, ByVal Original_ImballaggioDisposizioniInComune As String, ByVal Original_CisterneIstruzioni As String, ByVal Original_CisterneDisposizioniSpeciali As String, ByVal Original_CisterneADRCodice As String, ByVal Original_CisterneADRDisposizioniSpeciali As String, ByVal Original_VeicoliTrasportoInCisterna As String, ByVal Original_CT As Global.System.Nullable(Of Long), ByVal Original_CodiceRestrizioneGalleria As String, ByVal Original_DisposizioniSpecialiColli As String, ByVal Original_DisposizioniSpecialiRinfusa As String, ByVal Original_DisposizioniSpecialiCaricoScarico As String, ByVal Original_DisposizioniSpecialiEsercizio As String, ByVal Original_Coefficiente As String, ByVal Original_QTAMax As String, ByVal Original_Divieto As Global.System.Nullable(Of Long), ByVal Original_Description As String, ByVal Original_IDRevisione As Global.System.Nullable(Of Long)) As Integer
            Me.Adapter.UpdateCommand.Parameters(0).Value = CType(ID, Long)
            If (ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONU")
            Else
                Me.Adapter.UpdateCommand.Parameters(1).Value = CType(ONU, String)
            End If
            If (ONUDS Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ONUDS")
            Else
                Me.Adapter.UpdateCommand.Parameters(2).Value = CType(ONUDS, String)
            End If
            If (Classe Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(3).Value = CType(Classe, String)
            End If
            If (CodiceClassificazione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(4).Value = CType(CodiceClassificazione, String)
            End If
            If (GI Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(5).Value = CType(GI, String)
            End If
            If (Kemler Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(6).Value = CType(Kemler, String)
            End If
            If (Etichetta1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(7).Value = CType(Etichetta1, String)
            End If
            If (Etichetta2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(8).Value = CType(Etichetta2, String)
            End If
            If (Etichetta3 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(9).Value = CType(Etichetta3, String)
            End If
            If (Etichetta4 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(10).Value = CType(Etichetta4, String)
            End If
            If (DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(11).Value = CType(DisposizioniSpeciali, String)
            End If
            If (QTALimitate Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(12).Value = CType(QTALimitate, String)
            End If
            If (QTAEsenti Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(13).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(13).Value = CType(QTAEsenti, String)
            End If
            If (ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(14).Value = CType(ImballaggioIstruzioni, String)
            End If
            If (ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(15).Value = CType(ImballaggioDisposizioniSpeciali, String)
            End If
            If (ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(16).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(16).Value = CType(ImballaggioDisposizioniInComune, String)
            End If
            If (CisterneIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(17).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(17).Value = CType(CisterneIstruzioni, String)
            End If
            If (CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(18).Value = CType(CisterneDisposizioniSpeciali, String)
            End If
            If (CisterneADRCodice Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(19).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(19).Value = CType(CisterneADRCodice, String)
            End If
            If (CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(20).Value = CType(CisterneADRDisposizioniSpeciali, String)
            End If
            If (VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(21).Value = CType(VeicoliTrasportoInCisterna, String)
            End If
            If (CT.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(22).Value = CType(CT.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(22).Value = Global.System.DBNull.Value
            End If
            If (CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(23).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(23).Value = CType(CodiceRestrizioneGalleria, String)
            End If
            If (DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(24).Value = CType(DisposizioniSpecialiColli, String)
            End If
            If (DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(25).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(25).Value = CType(DisposizioniSpecialiRinfusa, String)
            End If
            If (DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(26).Value = CType(DisposizioniSpecialiCaricoScarico, String)
            End If
            If (DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(27).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(27).Value = CType(DisposizioniSpecialiEsercizio, String)
            End If
            If (Coefficiente Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(28).Value = CType(Coefficiente, String)
            End If
            If (QTAMax Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(29).Value = CType(QTAMax, String)
            End If
            If (Divieto.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(30).Value = CType(Divieto.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(30).Value = Global.System.DBNull.Value
            End If
            If (Description Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(31).Value = CType(Description, String)
            End If
            If (IDRevisione.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(32).Value = CType(IDRevisione.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(32).Value = Global.System.DBNull.Value
            End If
            Me.Adapter.UpdateCommand.Parameters(33).Value = CType(Original_ID, Long)
            If (Original_ONU Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_ONU")
            Else
                Me.Adapter.UpdateCommand.Parameters(34).Value = CType(Original_ONU, String)
            End If
            If (Original_ONUDS Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_ONUDS")
            Else
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(Original_ONUDS, String)
            End If
            If (Original_Classe Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(37).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(Original_Classe, String)
            End If
            If (Original_CodiceClassificazione Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(38).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(39).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(38).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(39).Value = CType(Original_CodiceClassificazione, String)
            End If
            If (Original_GI Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(40).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(41).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(40).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(41).Value = CType(Original_GI, String)
            End If
            If (Original_Kemler Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(42).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(43).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(42).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(43).Value = CType(Original_Kemler, String)
            End If
            If (Original_Etichetta1 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(44).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(45).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(44).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(45).Value = CType(Original_Etichetta1, String)
            End If
            If (Original_Etichetta2 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(46).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(47).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(46).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(47).Value = CType(Original_Etichetta2, String)
            End If
            If (Original_Etichetta3 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(48).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(48).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(49).Value = CType(Original_Etichetta3, String)
            End If
            If (Original_Etichetta4 Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(50).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(51).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(50).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(51).Value = CType(Original_Etichetta4, String)
            End If
            If (Original_DisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(52).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(52).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(53).Value = CType(Original_DisposizioniSpeciali, String)
            End If
            If (Original_QTALimitate Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(54).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(55).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(54).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(55).Value = CType(Original_QTALimitate, String)
            End If
            If (Original_QTAEsenti Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(56).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(56).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(57).Value = CType(Original_QTAEsenti, String)
            End If
            If (Original_ImballaggioIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(58).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(59).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(58).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(59).Value = CType(Original_ImballaggioIstruzioni, String)
            End If
            If (Original_ImballaggioDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(60).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(61).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(60).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(61).Value = CType(Original_ImballaggioDisposizioniSpeciali, String)
            End If
            If (Original_ImballaggioDisposizioniInComune Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(62).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(63).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(62).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(63).Value = CType(Original_ImballaggioDisposizioniInComune, String)
            End If
            If (Original_CisterneIstruzioni Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(64).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(65).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(64).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(65).Value = CType(Original_CisterneIstruzioni, String)
            End If
            If (Original_CisterneDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(66).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(67).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(66).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(67).Value = CType(Original_CisterneDisposizioniSpeciali, String)
            End If
            If (Original_CisterneADRCodice Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(68).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(69).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(68).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(69).Value = CType(Original_CisterneADRCodice, String)
            End If
            If (Original_CisterneADRDisposizioniSpeciali Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(70).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(71).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(70).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(71).Value = CType(Original_CisterneADRDisposizioniSpeciali, String)
            End If
            If (Original_VeicoliTrasportoInCisterna Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(72).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(73).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(72).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(73).Value = CType(Original_VeicoliTrasportoInCisterna, String)
            End If
            If (Original_CT.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(74).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(75).Value = CType(Original_CT.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(74).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(75).Value = Global.System.DBNull.Value
            End If
            If (Original_CodiceRestrizioneGalleria Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(76).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(77).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(76).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(77).Value = CType(Original_CodiceRestrizioneGalleria, String)
            End If
            If (Original_DisposizioniSpecialiColli Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(78).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(79).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(78).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(79).Value = CType(Original_DisposizioniSpecialiColli, String)
            End If
            If (Original_DisposizioniSpecialiRinfusa Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(80).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(81).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(80).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(81).Value = CType(Original_DisposizioniSpecialiRinfusa, String)
            End If
            If (Original_DisposizioniSpecialiCaricoScarico Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(82).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(83).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(82).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(Original_DisposizioniSpecialiCaricoScarico, String)
            End If
            If (Original_DisposizioniSpecialiEsercizio Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(84).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(85).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(84).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(Original_DisposizioniSpecialiEsercizio, String)
            End If
            If (Original_Coefficiente Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(86).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(87).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(86).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(87).Value = CType(Original_Coefficiente, String)
            End If
            If (Original_QTAMax Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(89).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(89).Value = CType(Original_QTAMax, String)
            End If
            If (Original_Divieto.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(91).Value = CType(Original_Divieto.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(91).Value = Global.System.DBNull.Value
            End If
            If (Original_Description Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(93).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(93).Value = CType(Original_Description, String)
            End If
            If (Original_IDRevisione.HasValue = True) Then
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(0, Object)
                Me.Adapter.UpdateCommand.Parameters(95).Value = CType(Original_IDRevisione.Value, Long)
            Else
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(1, Object)
                Me.Adapter.UpdateCommand.Parameters(95).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open) _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.UpdateCommand.Connection.Open()
            End If
            Try
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.UpdateCommand.Connection.Close()
                End If
            End Try
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, True)> _
        Public Overloads Overridable Function Update(ByVal ONU As String, ByVal ONUDS As String, ByVal Classe As String, ByVal CodiceClassificazione As String, ByVal GI As String, ByVal Kemler As String, ByVal Etichetta1 As String, ByVal Etichetta2 As String, ByVal Etichetta3 As String, ByVal Etichetta4 As String, ByVal DisposizioniSpeciali As String, ByVal QTALimitate As String, ByVal QTAEsenti As String, ByVal ImballaggioIstruzioni As String, ByVal ImballaggioDisposizioniSpeciali As String, ByVal ImballaggioDisposizioniInComune As String, ByVal CisterneIstruzioni As String, ByVal CisterneDisposizioniSpeciali As String, ByVal CisterneADRCodice As String, ByVal CisterneADRDisposizioniSpeciali As String, ByVal VeicoliTrasportoInCisterna As String, ByVal CT As Global.System.Nullable(Of Long), ByVal CodiceRestrizioneGalleria As String, ByVal DisposizioniSpecialiColli As String, ByVal DisposizioniSpecialiRinfusa As String, ByVal DisposizioniSpecialiCaricoScarico As String, ByVal DisposizioniSpecialiEsercizio As String, ByVal Coefficiente As String, ByVal QTAMax As String, ByVal Divieto As Global.System.Nullable(Of Long), ByVal Description As String, ByVal IDRevisione As Global.System.Nullable(Of Long), ByVal Original_ID As Long, ByVal Original_ONU As String, ByVal Original_ONUDS As String, ByVal Original_Classe As String, ByVal Original_CodiceClassificazione As String, ByVal Original_GI As String, ByVal Original_Kemler As String, ByVal Original_Etichetta1 As String, ByVal Original_Etichetta2 As String, ByVal Original_Etichetta3 As String, ByVal Original_Etichetta4 As String, ByVal Original_DisposizioniSpeciali As String, ByVal Original_QTALimitate As String, ByVal Original_QTAEsenti As String, ByVal Original_ImballaggioIstruzioni As String, ByVal Original_ImballaggioDisposizioniSpeciali As String, ByVal Original_ImballaggioDisposizioniInComune As String, ByVal Original_CisterneIstruzioni As String, ByVal Original_CisterneDisposizioniSpeciali As String, ByVal Original_CisterneADRCodice As String, ByVal Original_CisterneADRDisposizioniSpeciali As String, ByVal Original_VeicoliTrasportoInCisterna As String, ByVal Original_CT As Global.System.Nullable(Of Long), ByVal Original_CodiceRestrizioneGalleria As String, ByVal Original_DisposizioniSpecialiColli As String, ByVal Original_DisposizioniSpecialiRinfusa As String, ByVal Original_DisposizioniSpecialiCaricoScarico As String, ByVal Original_DisposizioniSpecialiEsercizio As String, ByVal Original_Coefficiente As String, ByVal Original_QTAMax As String, ByVal Original_Divieto As Global.System.Nullable(Of Long), ByVal Original_Description As String, ByVal Original_IDRevisione As Global.System.Nullable(Of Long)) As Integer
            Return Me.Update(Original_ID, ONU, ONUDS, Classe, CodiceClassificazione, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, DisposizioniSpeciali, QTALimitate, QTAEsenti, ImballaggioIstruzioni, ImballaggioDisposizioniSpeciali, ImballaggioDisposizioniInComune, CisterneIstruzioni, CisterneDisposizioniSpeciali, CisterneADRCodice, CisterneADRDisposizioniSpeciali, VeicoliTrasportoInCisterna, CT, CodiceRestrizioneGalleria, DisposizioniSpecialiColli, DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, DisposizioniSpecialiEsercizio, Coefficiente, QTAMax, Divieto, Description, IDRevisione, Original_ID, Original_ONU, Original_ONUDS, Original_Classe, Original_CodiceClassificazione, Original_GI, Original_Kemler, Original_Etichetta1, Original_Etichetta2, Original_Etichetta3, Original_Etichetta4, Original_DisposizioniSpeciali, Original_QTALimitate, Original_QTAEsenti, Original_ImballaggioIstruzioni, Original_ImballaggioDisposizioniSpeciali, Original_ImballaggioDisposizioniInComune, Original_CisterneIstruzioni, Original_CisterneDisposizioniSpeciali, Original_CisterneADRCodice, Original_CisterneADRDisposizioniSpeciali, Original_VeicoliTrasportoInCisterna, Original_CT, Original_CodiceRestrizioneGalleria, Original_DisposizioniSpecialiColli, Original_DisposizioniSpecialiRinfusa, Original_DisposizioniSpecialiCaricoScarico, Original_DisposizioniSpecialiEsercizio, Original_Coefficiente, Original_QTAMax, Original_Divieto, Original_Description, Original_IDRevisione)
        End Function
    End Class

End Namespace
