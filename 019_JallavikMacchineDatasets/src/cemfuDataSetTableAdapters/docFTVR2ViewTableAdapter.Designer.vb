Namespace cemfuDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class docFTVR2ViewTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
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
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "docFTVR2View"
            tableMapping.ColumnMappings.Add("PericoloGUID", "PericoloGUID")
            tableMapping.ColumnMappings.Add("PericoloTipo", "PericoloTipo")
            tableMapping.ColumnMappings.Add("PericoloCI", "PericoloCI")
            tableMapping.ColumnMappings.Add("PericoloTitolo", "PericoloTitolo")
            tableMapping.ColumnMappings.Add("PericoloScheda", "PericoloScheda")
            tableMapping.ColumnMappings.Add("PericoloDS", "PericoloDS")
            tableMapping.ColumnMappings.Add("PericoloNodoSX", "PericoloNodoSX")
            tableMapping.ColumnMappings.Add("PericoloNodoDX", "PericoloNodoDX")
            tableMapping.ColumnMappings.Add("SchedaGUID", "SchedaGUID")
            tableMapping.ColumnMappings.Add("SchedaGUIDP_DOC", "SchedaGUIDP_DOC")
            tableMapping.ColumnMappings.Add("NormaGUID", "NormaGUID")
            tableMapping.ColumnMappings.Add("SchedaTipo", "SchedaTipo")
            tableMapping.ColumnMappings.Add("SchedaApplicabile", "SchedaApplicabile")
            tableMapping.ColumnMappings.Add("SchedaConforme", "SchedaConforme")
            tableMapping.ColumnMappings.Add("SchedaDtScheda", "SchedaDtScheda")
            tableMapping.ColumnMappings.Add("SchedaFirma", "SchedaFirma")
            tableMapping.ColumnMappings.Add("SchedaMansione", "SchedaMansione")
            tableMapping.ColumnMappings.Add("ARGUID", "ARGUID")
            tableMapping.ColumnMappings.Add("ARCI", "ARCI")
            tableMapping.ColumnMappings.Add("CampoGUID", "CampoGUID")
            tableMapping.ColumnMappings.Add("CampoTipo", "CampoTipo")
            tableMapping.ColumnMappings.Add("CampoFormato", "CampoFormato")
            tableMapping.ColumnMappings.Add("CampoStato", "CampoStato")
            tableMapping.ColumnMappings.Add("CampoOrdine", "CampoOrdine")
            tableMapping.ColumnMappings.Add("CampoTitolo", "CampoTitolo")
            tableMapping.ColumnMappings.Add("CampoDS", "CampoDS")
            tableMapping.ColumnMappings.Add("CampoValore", "CampoValore")
            tableMapping.ColumnMappings.Add("CampoNote", "CampoNote")
            tableMapping.ColumnMappings.Add("TotCartelli", "TotCartelli")
            tableMapping.ColumnMappings.Add("TotNorme", "TotNorme")
            tableMapping.ColumnMappings.Add("TotPericoli", "TotPericoli")
            tableMapping.ColumnMappings.Add("TotRequisiti", "TotRequisiti")
            tableMapping.ColumnMappings.Add("TotAllegati", "TotAllegati")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = My.MySettings.Default.DatabaseConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT"&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&"  norPericolo.GUID AS PericoloGUID, norP"& _ 
                "ericolo.Tipo AS PericoloTipo, norPericolo.CI AS PericoloCI, norPericolo.Titolo A"& _ 
                "S PericoloTitolo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  norPericolo.Scheda AS PericoloScheda, norPericolo.DS AS PericoloDS, norPericolo."& _ 
                "NodoSX AS PericoloNodoSX, norPericolo.NodoDX AS PericoloNodoDX, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  docFTVRScheda.GUID AS SchedaGUID, docFTVRScheda.GUIDP_DOC AS SchedaGUIDP_DOC, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  NULL AS NormaGUID,"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  docFTVRScheda.Tipo AS SchedaTipo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  docFTVRScheda.Applicabile AS SchedaApplicabile, docFTVRScheda.Conforme AS Scheda"& _ 
                "Conforme, docFTVRScheda.dtScheda AS SchedaDtScheda, docFTVRScheda.Firma AS Scheda"& _ 
                "Firma, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)& _ 
                "  docFTVRScheda.Mansione AS SchedaMansione, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              docFTVRSchedaAR.GUID AS ARGUID, docFTVRSchedaAR.CI AS ARCI, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"      "& _ 
                "        docFTVRSchedaARCampo.GUID AS CampoGUID, docFTVRSchedaARCampo.Tipo AS CampoT"& _ 
                "ipo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              docFTVRSchedaARCampo.Formato AS CampoFormato, docFTVRSchedaA"& _ 
                "RCampo.Stato AS CampoStato, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              docFTVRSchedaARCampo.Or"& _ 
                "dine AS CampoOrdine, docFTVRSchedaARCampo.Titolo AS CampoTitolo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              docFTVRSc"& _ 
                "hedaARCampo.DS AS CampoDS, docFTVRSchedaARCampo.Valore AS CampoValore, docFTVRSch"& _ 
                "edaARCampo.Note AS CampoNote, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              NULL AS TotCartelli, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              NULL AS T"& _ 
                "otNorme,"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              NULL AS TotPericoli, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              NULL AS "& _ 
                "TotRequisiti,"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"              NULL AS TotAllegati           "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM         docFTVRSchedaARCampo"& _ 
                " INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      docFTVRSchedaAR ON docFTVRSchedaARCampo.GUIDP_AR "& _ 
                "= docFTVRSchedaAR.GUID RIGHT OUTER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      docFTVRScheda INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"             "& _ 
                "         relVRSchedaPericolo ON docFTVRScheda.GUID = relVRSchedaPericolo.GUIDP_VRSched"& _ 
                "a ON docFTVRSchedaAR.GUIDP_VRScheda = docFTVRScheda.GUID RIGHT OUTER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                   "& _ 
                "   norPericolo ON relVRSchedaPericolo.GUID_norPericolo = norPericolo.GUID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"WHERE (norPericolo.Tipo <> "& _ 
                "'CAP') AND (norPericolo.GruppoTematico LIKE '%.VR2') AND (docFTVRScheda.GUIDP_DO"& _ 
                "C = @GUIDDoc)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ORDER BY norPericolo.GruppoTematico, norPericolo.NodoSX, docFT"& _ 
                "VRSchedaAR.CI, docFTVRSchedaARCampo.Ordine "
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@GUIDDoc", Global.System.Data.SqlDbType.UniqueIdentifier, 16, Global.System.Data.ParameterDirection.Input, 0, 0, "SchedaGUIDP_DOC", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function FillByVR2GUID(ByVal dataTable As cemfuDataSet.docFTVR2ViewDataTable, ByVal GUIDDoc As Global.System.Nullable(Of Global.System.Guid)) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (GUIDDoc.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(GUIDDoc.Value,System.Guid)
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = Global.System.DBNull.Value
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetDataByVR2GUID(ByVal GUIDDoc As Global.System.Nullable(Of Global.System.Guid)) As cemfuDataSet.docFTVR2ViewDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (GUIDDoc.HasValue = true) Then
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(GUIDDoc.Value,System.Guid)
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = Global.System.DBNull.Value
            End If
            Dim dataTable As cemfuDataSet.docFTVR2ViewDataTable = New cemfuDataSet.docFTVR2ViewDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
    End Class
    
End Namespace
