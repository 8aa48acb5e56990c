' Lays out the archive docking window (a toolbar above a load-on-demand, two-column tree whose
' rows show a state icon, the text, an italic extra-data cell and an expander) and supplies the
' data behind each tree level. When a node needs its children, the loading handler picks a SQL
' query from the node's group name and binds the parent's identifiers as parameters. It opens a
' dedicated connection and hands back a data reader that closes that connection when the reader is
' closed. Any failure cancels the load, clears the reader and logs the exception.
Imports Jallavik.Macchine.Core.UI.Tree
Imports Aga.Controls.Tree
Imports Jallavik.Framework.Users

Partial Public Class frmArchivio
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchivio))
        Me.barDatabase = New System.Windows.Forms.ToolStrip()
        Me.tvStruttura = New Aga.Controls.Tree.TreeViewAdv()
        Me.colFirst = New Aga.Controls.Tree.TreeColumn()
        Me.colSecond = New Aga.Controls.Tree.TreeColumn()
        Me.colStateIco = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv()
        Me.colText = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.colMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.colExp = New Aga.Controls.Tree.NodeControls.ExpandingIcon()
        Me.SuspendLayout()
        '
        'barDatabase
        '
        Me.barDatabase.Location = New System.Drawing.Point(0, 0)
        Me.barDatabase.Name = "barDatabase"
        Me.barDatabase.Size = New System.Drawing.Size(292, 28)
        Me.barDatabase.TabIndex = 1
        Me.barDatabase.Text = "ToolStrip1"
        '
        'tvStruttura
        '
        Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackColor2 = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackgroundPaintMode = Aga.Controls.Tree.BackgroundPaintMode.Normal
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.Columns.Add(Me.colFirst)
        Me.tvStruttura.Columns.Add(Me.colSecond)
        Me.tvStruttura.DefaultToolTipProvider = Nothing
        Me.tvStruttura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStruttura.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvStruttura.HighlightColorActive = System.Drawing.SystemColors.Highlight
        Me.tvStruttura.HighlightColorInactive = System.Drawing.SystemColors.InactiveBorder
        Me.tvStruttura.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvStruttura.LoadOnDemand = True
        Me.tvStruttura.Location = New System.Drawing.Point(0, 28)
        Me.tvStruttura.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.tvStruttura.Model = Nothing
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.NodeControls.Add(Me.colStateIco)
        Me.tvStruttura.NodeControls.Add(Me.colText)
        Me.tvStruttura.NodeControls.Add(Me.colMoreData)
        Me.tvStruttura.NodeControls.Add(Me.colExp)
        Me.tvStruttura.OnVisibleOverride = Nothing
        Me.tvStruttura.RowHeight = 18
        Me.tvStruttura.SelectedNode = Nothing
        Me.tvStruttura.ShowNodeToolTips = True
        Me.tvStruttura.Size = New System.Drawing.Size(292, 238)
        Me.tvStruttura.TabIndex = 8
        Me.tvStruttura.UseColumns = True
        '
        'colFirst
        '
        Me.colFirst.Header = "Nome"
        Me.colFirst.MinColumnWidth = 220
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colFirst.TooltipText = Nothing
        Me.colFirst.Width = 220
        '
        'colSecond
        '
        Me.colSecond.Header = "Dati"
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colSecond.TooltipText = Nothing
        '
        'colStateIco
        '
        Me.colStateIco.DataPropertyName = "IconState"
        Me.colStateIco.ImageList = Nothing
        Me.colStateIco.LeftMargin = 1
        Me.colStateIco.ParentColumn = Me.colFirst
        Me.colStateIco.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'colText
        '
        Me.colText.DataPropertyName = "Text"
        Me.colText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colText.IncrementalSearchEnabled = True
        Me.colText.LeftMargin = 1
        Me.colText.ParentColumn = Me.colFirst
        Me.colText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colText.TrimMultiLine = True
        '
        'colMoreData
        '
        Me.colMoreData.DataPropertyName = "MoreData"
        Me.colMoreData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colMoreData.IncrementalSearchEnabled = True
        Me.colMoreData.LeftMargin = 1
        Me.colMoreData.ParentColumn = Me.colSecond
        Me.colMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'colExp
        '
        Me.colExp.LeftMargin = 0
        Me.colExp.ParentColumn = Nothing
        '
        'frmArchivio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.tvStruttura)
        Me.Controls.Add(Me.barDatabase)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArchivio"
        Me.TabText = "Archivio"
        Me.Text = "Archivio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Decides what to load from the node being expanded: Societa lists companies, azienda lists
    ''' projects, progetto lists machines, listacomponenti lists a line's components, macchina lists
    ''' the top technical-file entries, and any NodeOrderedFT lists its direct children.
    ''' </summary>
    Private Sub model_DataLoading_Archivio(ByVal sender As ITreeModel, ByVal e As Events.BaseTreeModelDataLoadingCancelEventArgs)
        Try
            ' Se non abbiamo informazioni sul nodo genitore
            If e.Node Is Nothing Then
                ' With no parent node there is nothing to query, so the load is cancelled without
                ' a reader.
                e.Cancel = True
                e.DataReader = Nothing
            Else
                Dim strSQL As String = String.Empty
                Dim dctParams As Dictionary(Of String, Object) = Nothing
                ' Lower-casing with the invariant culture makes the match case-insensitive, which
                ' is why every Case label is lower case; a Nothing GroupName throws here and lands
                ' in the outer Catch.
                Dim strDescTree As String = e.Node.GroupName.ToLowerInvariant

                ' WatchStart and the WatchStop at the end use the same key, form name plus group,
                ' so the timing pairs up per level.
                Jallavik.Framework.App.BaseApp.Current.GlobalLogger.WatchStart(Me.Name & "." & strDescTree, "Entering event 'model_DataLoading_Archivio'.")
                Select Case strDescTree

                    Case "Societa".ToLowerInvariant
                        ' Text that replaces the {0} placeholder in the company query, always
                        ' producing a [TotaleProgettiPermessi] column.
                        Dim strProgettiPermessi As String = String.Empty

                        strSQL = "
  SELECT  [dbo].[Azienda].[GUID]
         ,[dbo].[Azienda].[RagioneSociale]
         ,[dbo].[Azienda].[Tel]
         ,[dbo].[Azienda].[Stato]
         ,[dbo].[Statistiche].[dtModifica]
         ,(SELECT  COUNT ([dbo].[Progetto].[GUID]) 
             FROM  [dbo].[Progetto] 
            WHERE  [dbo].[Progetto].[GUIDP_Azienda] = [dbo].[Azienda].[GUID]
          ) AS [TotaleProgetti]
         ,{0}
         ,'Azienda' AS [TableName] 
    FROM  [dbo].[Azienda] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Azienda].[GUID] = [dbo].[Statistiche].[GUID] 
ORDER BY  [dbo].[Azienda].[RagioneSociale];"

                        ' A user who is not logged in gets 0 permitted projects.
                        If clUtente.CurrentUser.IsLogged Then
                            Select Case clUtente.CurrentUser.Ruolo
                                Case enRuoliUtente.Utente
                                    strProgettiPermessi = "0 AS [TotaleProgettiPermessi]"
                                Case enRuoliUtente.Ospite
                                    ' For guests, collects the GUIDs of projects whose
                                    ' authorization is Consenti into a quoted, comma-separated
                                    ' list, e.g. two allowed projects give 'g1', 'g2'; Nega or
                                    ' other values are skipped.
                                    Dim sbProgetti As Text.StringBuilder = Nothing
                                    Dim gdVisibleProj As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(enTabelle.Progetto)
                                    If Not gdVisibleProj Is Nothing Then
                                        Dim oList As Dictionary(Of Guid, enValoreAutorizzazione) = gdVisibleProj.GetGUIDDictionary
                                        If Not oList Is Nothing AndAlso oList.Count > 0 Then
                                            For Each oKVP As KeyValuePair(Of Guid, enValoreAutorizzazione) In oList
                                                If oKVP.Value = enValoreAutorizzazione.Consenti Then
                                                    If sbProgetti Is Nothing Then
                                                        sbProgetti = New Text.StringBuilder(String.Format("'{0}'", oKVP.Key.ToString))
                                                    Else
                                                        sbProgetti.AppendFormat(", '{0}'", oKVP.Key.ToString)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                    ' No allowed project (no authorization, empty dictionary or
                                    ' nothing Consenti) yields a fixed 0 instead of an IN () with
                                    ' an empty list.
                                    If sbProgetti Is Nothing Then
                                        strProgettiPermessi = "0 AS [TotaleProgettiPermessi]"
                                    Else
                                        ' Counts only the company's projects whose GUID is in the
                                        ' allowed list.
                                        strProgettiPermessi = String.Format("(SELECT COUNT([dbo].[Progetto].[GUID]) FROM [dbo].[Progetto] WHERE [dbo].[Progetto].[GUIDP_Azienda] = [dbo].[Azienda].[GUID] AND [dbo].[Progetto].[GUID] IN ({0})) AS [TotaleProgettiPermessi]", sbProgetti.ToString)
                                    End If
                                Case enRuoliUtente.Utente
                                    strProgettiPermessi = "-1 AS [TotaleProgettiPermessi]"
                                ' These roles get a fixed -1 rather than a computed count.
                                Case enRuoliUtente.Amministratore, enRuoliUtente.Configuratore
                                    strProgettiPermessi = "-1 AS [TotaleProgettiPermessi]"
                            End Select
                        Else
                            strProgettiPermessi = "0 AS [TotaleProgettiPermessi]"
                        End If

                        ' Sostituzione:
                        strSQL = String.Format(strSQL, strProgettiPermessi)

                    ' Projects of the expanded company, bound by the node's own GUID.
                    Case "azienda"
                        ' Cerchiamo solo gli elementi di questo livello visibili
                        strSQL = "
  SELECT  [dbo].[Progetto].[GUID]
         ,[dbo].[Progetto].[GUIDP_Azienda]
         ,[dbo].[Progetto].[CI]
         ,[dbo].[Progetto].[Stato]
         ,[dbo].[Progetto].[flLinea]
         ,[dbo].[Statistiche].[dtModifica]
         ,'Progetto' AS [TableName] 
    FROM  [dbo].[Progetto] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Progetto].[GUID] = [dbo].[Statistiche].[GUID] 
   WHERE  [dbo].[Progetto].[GUIDP_Azienda] = @GUIDParent
ORDER BY  [dbo].[Progetto].[CI];"

                        dctParams = New Dictionary(Of String, Object) From {{"@GUIDParent", e.Node.GUID}}

                    ' Machines of the project that either have no parent machine or are lines
                    ' (flLinea = 1); components of a line are left to the listacomponenti level.
                    Case "progetto"
                        ' Cerchiamo solo gli elementi di questo livello visibili
                        strSQL = "
  SELECT  [dbo].[Macchina].[GUID]
         ,[dbo].[Macchina].[GUIDP_Progetto]
         ,[dbo].[Macchina].[CI]
         ,[dbo].[Macchina].[Stato]
         ,[dbo].[Macchina].[Tipo]
         ,[dbo].[Macchina].[Matricola]
         ,[dbo].[Macchina].[Revisione]
         ,[dbo].[Macchina].[flLinea]
         ,[dbo].[Macchina].[GUIDP_Macchina]
         ,[dbo].[Macchina].[TipoProdotto]
         ,[dbo].[Macchina].[SchemaFT]
         ,[dbo].[Macchina].[GUIDDirettiva]
         ,[dbo].[Statistiche].[dtModifica]
         ,'Macchina' AS [TableName] 
    FROM  [dbo].[Macchina] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Macchina].[GUID] = [dbo].[Statistiche].[GUID] 
   WHERE       ([dbo].[Macchina].[GUIDP_Progetto] = @GUIDParent) 
          AND (([dbo].[Macchina].[GUIDP_Macchina] IS null) OR ([dbo].[Macchina].[flLinea] = 1)) 
ORDER BY  [dbo].[Macchina].[CI];"

                        dctParams = New Dictionary(Of String, Object) From {{"@GUIDParent", e.Node.GUID}}

                    ' Non-line machines (flLinea = 0) whose parent machine is the line above this
                    ' node.
                    Case "listacomponenti"
                        ' Cerchiamo solo gli elementi di questo livello visibili
                        strSQL = "
  SELECT  [dbo].[Macchina].[GUID]
         ,[dbo].[Macchina].[GUIDP_Progetto]
         ,[dbo].[Macchina].[CI]
         ,[dbo].[Macchina].[Stato]
         ,[dbo].[Macchina].[Tipo]
         ,[dbo].[Macchina].[Matricola]
         ,[dbo].[Macchina].[Revisione]
         ,[dbo].[Macchina].[flLinea]
         ,[dbo].[Macchina].[GUIDP_Macchina]
         ,[dbo].[Macchina].[TipoProdotto]
         ,[dbo].[Macchina].[SchemaFT]
         ,[dbo].[Macchina].[GUIDDirettiva]
         ,[dbo].[Statistiche].[dtModifica]
         ,'Macchina' AS [TableName] 
    FROM  [dbo].[Macchina] 
                INNER JOIN [dbo].[Statistiche] ON [dbo].[Macchina].[GUID] = [dbo].[Statistiche].[GUID] 
   WHERE      ([dbo].[Macchina].[GUIDP_Macchina] = @GUIDParent) 
          AND ([dbo].[Macchina].[flLinea] = 0)
ORDER BY  [dbo].[Macchina].[CI];"

                        ' The GUID comes from e.Node.Parent, the line machine, not from the
                        ' listacomponenti node itself.
                        dctParams = New Dictionary(Of String, Object) From {{"@GUIDParent", e.Node.Parent.GUID}}

                    ' The technical file is a nested set keyed by NodoSX/NodoDX per machine. Each
                    ' node is paired with every node of the same machine whose range contains it,
                    ' itself included, so COUNT - 1 is its depth. HAVING COUNT = 1 keeps only
                    ' nodes contained by no other, the top level. Hidden nodes ('HID') are
                    ' excluded.
                    Case "macchina"
                        ' Cerchiamo solo gli elementi di questo livello visibili
                        strSQL = "
  SELECT  node.[GUID]
         ,node.[Tipo]
         ,node.[CI]
         ,node.[NodoSX]
         ,node.[NodoDX]
         ,node.[Stato]
         ,node.[Revisione]
         ,node.[Titolo]
         ,node.[DS]
         ,node.[Localizzazione]
         ,[dbo].[Statistiche].[dtModifica]
         ,(COUNT (parent.[GUID]) - 1) AS [depth]
         ,0                           AS [AXIconNumber]
         ,'FascicoloTecnico'          AS [TableName]
    FROM  [dbo].[FascicoloTecnico] AS [node] 
                INNER JOIN [dbo].[Statistiche] ON node.[GUID] = [dbo].[Statistiche].[GUID] 
         ,[dbo].[FascicoloTecnico] AS [parent] 
   WHERE       (node.[GUIDP_Macchina] = @GUIDParent) 
          AND  (parent.[GUIDP_Macchina] = @GUIDParent) 
          AND ((node.[Stato] IS null) OR (node.[Stato] <> 'HID')) 
          AND  (node.[NodoSX] BETWEEN parent.[NodoSX] AND parent.[NodoDX])
GROUP BY  node.[GUID]
         ,node.[Tipo]
         ,node.[CI]
         ,node.[NodoSX]
         ,node.[NodoDX]
         ,node.[Stato]
         ,node.[Revisione]
         ,node.[Titolo]
         ,node.[DS]
         ,node.[Localizzazione]
         ,[dbo].[Statistiche].[dtModifica]
  HAVING  (COUNT(parent.[GUID]) = 1) 
ORDER BY  [depth]
         ,node.[NodoSX];"

                        dctParams = New Dictionary(Of String, Object) From {{"@GUIDParent", e.Node.GUID}}

                    ' A node that is neither a known group nor a NodeOrderedFT leaves strSQL
                    ' empty, so executing the command fails and the outer Catch cancels the load.
                    Case Else
                        If TypeOf e.Node Is Nodes.NodeOrderedFT Then
                            ' Stiamo caricando i dati per un qualsiasi nodo di tipo FascicoloTecnico
                            Dim oNode As Nodes.NodeOrderedFT = DirectCast(e.Node, Nodes.NodeOrderedFT)
                            ' Same nested-set pairing as the macchina level, limited to nodes
                            ' strictly inside the parent's range. The icon number comes from
                            ' Norma, reached through docFTAS or docFTVR; it is NULL when neither
                            ' links a Norma.
                            strSQL = "
  SELECT  node.[GUID]
         ,node.[Tipo]
         ,node.[CI]
         ,node.[NodoSX]
         ,node.[NodoDX]
         ,node.[Stato]
         ,node.[Revisione]
         ,node.[Titolo]
         ,node.[DS]
         ,node.[Localizzazione]
         ,[dbo].[Statistiche].[dtModifica]
         ,(COUNT (parent.[GUID]) - 1) AS [depth]
         ,[Norma].[Icona]             AS [AXIconNumber]
         ,'FascicoloTecnico'          AS [TableName]
    FROM  [dbo].[FascicoloTecnico] AS [node] 
                INNER JOIN      [dbo].[Statistiche] ON node.[GUID]          = [dbo].[Statistiche].[GUID] 
                LEFT OUTER JOIN [dbo].[Norma] 
                LEFT OUTER JOIN [dbo].[docFTAS]     ON [dbo].[Norma].[GUID] = [dbo].[docFTAS].[GUID_Norma]  ON node.[GUID] = [dbo].[docFTAS].[GUID] 
                LEFT OUTER JOIN [dbo].[docFTVR]     ON [dbo].[Norma].[GUID] = [dbo].[docFTVR].[GUID_Norma] AND node.[GUID] = [dbo].[docFTVR].[GUID] 
                CROSS JOIN      [dbo].[FascicoloTecnico] AS parent
   WHERE       (node.[GUIDP_Macchina] = @GUIDParent) 
          AND  (parent.[GUIDP_Macchina] = @GUIDParent) 
          AND  (node.[NodoSX] > @parentnodosx) 
          AND  (node.[NodoDX] < @parentnododx) 
          AND ((node.[Stato] IS null) OR (node.[Stato] <> 'HID')) 
          AND  (node.[NodoSX] BETWEEN parent.[NodoSX] AND parent.[NodoDX])
GROUP BY  node.[GUID]
         ,node.[Tipo]
         ,node.[CI]
         ,node.[NodoSX]
         ,node.[NodoDX]
         ,node.[Stato]
         ,node.[Revisione]
         ,node.[Titolo]
         ,node.[DS]
         ,node.[Localizzazione]
         ,[dbo].[Statistiche].[dtModifica]
         ,[Norma].[Icona] 
  HAVING  (COUNT(parent.[GUID]) = @parentdepth) 
ORDER BY  [depth]
         ,node.[NodoSX];"

                            ' @parentdepth = Depth + 2 selects direct children. Example: a parent
                            ' at depth 0 spanning 1..10. A child at NodoSX 2 is contained by the
                            ' root and itself, so COUNT is 2 and it is kept. A grandchild at
                            ' NodoSX 3 counts 3 and is dropped. This holds when oNode.Depth uses
                            ' the same zero-based depth as the [depth] column.
                            dctParams = New Dictionary(Of String, Object) From {{"@GUIDParent", oNode.GUIDRoot}, {"@parentdepth", oNode.Depth + 2}, {"@parentnodosx", oNode.NodoSX}, {"@parentnododx", oNode.NodoDX}}

                        End If


                End Select

                ' Only the connection string is taken from the connection manager. A new
                ' connection is built so the returned reader owns it alone.
                Dim oConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Framework.App.BaseApp.Current.ConnectionMan(Framework.App.BaseApp.Current.ConnectionKey).MyConnection("Tree Refresh").ConnectionString)
                oConn.Open()

                ' Creiamo il comando e lo eseguiamo restituendo il DataReader
                Dim oCMD As New SqlClient.SqlCommand(strSQL, oConn)
                ' The company query has no parameters, so dctParams stays Nothing there.
                If Not dctParams Is Nothing Then
                    For Each oKVP In dctParams
                        oCMD.Parameters.AddWithValue(oKVP.Key, oKVP.Value)
                    Next
                End If
                Try
                    ' With CloseConnection, closing the reader also closes oConn, so whoever
                    ' consumes e.DataReader is responsible for closing it.
                    e.DataReader = oCMD.ExecuteReader(CommandBehavior.CloseConnection)
                Catch
                    ' If ExecuteReader fails, no reader owns the connection, so it is disposed
                    ' here before the exception is rethrown to the outer handler.
                    oConn.Dispose()
                    Throw
                End Try
                ' The load is marked not cancelled only after a reader exists; WatchStop runs on
                ' this path alone.
                e.Cancel = False
                Framework.App.BaseApp.Current.GlobalLogger.WatchStop(Me.Name & "." & strDescTree, "Exiting event 'model_DataLoading_Archivio'.")
            End If

        Catch ex As Exception
            ' On any exception the reader is cleared and the load cancelled, so the model never
            ' receives a half-built result; the exception is only logged, not propagated.
            e.DataReader = Nothing
            e.Cancel = True
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

End Class
