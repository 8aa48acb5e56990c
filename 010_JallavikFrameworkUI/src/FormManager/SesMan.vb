Imports DC = Jallavik.Framework
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.DockingSuite.Docking

Namespace FormManager

    ''' <summary>
    ''' Tracks the dock contents opened through Parent in a DataTable. Closed contents stay as rows
    ''' with State "DEL" and make up the history for the reopen menu. Permanently removed rows leave
    ''' the table.
    ''' </summary>
    Public Class SesMan

#Region "Declarations"

        Public Const CURRENT_CONTENT_TABLENAME As String = "CurrentContent"
        ''' <summary>
        ''' Caps the reopen menu; see GetClosedContentsMenu for the exact count.
        ''' </summary>
        Public Const MAX_CLOSED_IN_SESSION As Integer = 20

#End Region

#Region "Properties"

        Private cParent As FormManager
        Public Overridable Property Parent As FormManager
            Get
                Return cParent
            End Get
            Protected Set(ByVal cParentNEW As FormManager)
                cParent = cParentNEW
            End Set
        End Property

        Private tableCurrentContent As DataTable
        Public Overridable Property CurrentContent As DataTable
            Get
                If tableCurrentContent Is Nothing Then
                    tableCurrentContent = New DataTable(CURRENT_CONTENT_TABLENAME)

                    ' GUID is the primary key, which lets Rows.Find in RemoveContent locate a row.
                    ' Key and State must be set before a row is added.
                    Dim colGUID As DataColumn = tableCurrentContent.Columns.Add("GUID", GetType(Guid))
                    tableCurrentContent.Columns.Add("Key", GetType(String)).AllowDBNull = False
                    tableCurrentContent.Columns.Add("State", GetType(String)).AllowDBNull = False 'CRE, DEL, MOD
                    tableCurrentContent.Columns.Add("Text", GetType(String))
                    tableCurrentContent.Columns.Add("Icon", GetType(Icon))
                    tableCurrentContent.Columns.Add("Content", GetType(DockContent))
                    tableCurrentContent.Columns.Add("Args", GetType(OpenFormEventArgs))
                    ' Set on add and on soft removal. It orders the reopen menu, newest first.
                    tableCurrentContent.Columns.Add("LastActivity", GetType(Date))

                    colGUID.AllowDBNull = False
                    colGUID.Unique = True
                    tableCurrentContent.PrimaryKey = New DataColumn() {colGUID}
                End If

                Return tableCurrentContent
            End Get
            Protected Set(ByVal dtCurrentContentNEW As DataTable)
                tableCurrentContent = dtCurrentContentNEW
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Chiude tutte i contenuti solo se ancora legati (gestiti) dalla FormMan
        ''' </summary>
        ''' <returns>True in caso di success, False in caso di error</returns>
        ''' <remarks></remarks>
        Public Function CloseCurrentContents() As Boolean
            Return CloseCurrentContents(Nothing)
        End Function


        ''' <summary>
        ''' Chiude tutte le Form contenute nella Session Manager, nel caso in cui una Form
        ''' sia nella collection e coincide con l'argomento della funzione
        ''' non verrà chiusa.
        ''' </summary>
        ''' <param name="frmSkipForm">Contenuto da non chiudere.</param>
        ''' <returns>True in caso di success, False in caso di error</returns>
        Public Function CloseCurrentContents(ByVal frmSkipForm As System.Windows.Forms.Form) As Boolean
            Dim res = False
            Try
                ' Select returns a snapshot array, so FormClosed handlers that change or delete
                ' rows while forms close do not disturb the loop.
                Dim drContents As DataRow() = Me.CurrentContent.Select(" State <> 'DEL' AND Content IS NOT NULL ")
                ' A non-zero length converts to True.
                If drContents IsNot Nothing AndAlso drContents.Length Then
                    For Each drc As DataRow In drContents
                        Dim objContent As Object = drc("Content")
                        If TypeOf objContent Is System.Windows.Forms.Form Then
                            Dim frm As System.Windows.Forms.Form = objContent
                            ' The skipped form is matched by reference, not by equality.
                            If frmSkipForm Is Nothing Then
                                frm.Close()
                            Else
                                If Not Object.ReferenceEquals(frmSkipForm, frm) Then
                                    frm.Close()
                                End If
                            End If
                        End If
                    Next
                End If
                ' True also when nothing was open. A form that refuses to close does not change
                ' the result.
                res = True
            Catch ex As Exception
                res = False
                DC.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return res
        End Function

        ''' <summary>
        ''' Ritorna un array di ToolStripMenuItem che rappresentano gli elementi del Menú delle finestre chiuse
        ''' </summary>
        ''' <returns>Array di items</returns>
        ''' <remarks></remarks>
        Public Function GetClosedContentsMenu() As ToolStripMenuItem()
            Dim tlsm As List(Of ToolStripMenuItem) = Nothing
            Try
                ' Only closed contents with a time stamp are listed, newest first.
                Dim rowsClosed As DataRow() = Me.CurrentContent.Select(" State = 'DEL' AND LastActivity IS NOT NULL ", " LastActivity DESC ")
                If rowsClosed IsNot Nothing AndAlso rowsClosed.Length Then

                    For Each r In rowsClosed

                        Dim strText As String = If(r.IsNull("Text"), String.Empty, r("Text").ToString.Trim)
                        Dim args As OpenFormEventArgs = If(r.IsNull("Args"), Nothing, r("Args"))

                        ' Rows without text or open arguments cannot be shown or reopened, so they
                        ' are skipped.
                        If Not String.IsNullOrEmpty(strText) AndAlso args IsNot Nothing Then

                            Dim ico As Icon = If(r.IsNull("Icon"), Nothing, r("Icon"))
                            Dim dateLastActivity As Date = If(r.IsNull("LastActivity"), Nothing, r("LastActivity"))
                            ' A Date equal to Nothing means no time is known, and only the text is
                            ' shown.
                            Dim strTextText As String = If(dateLastActivity = Nothing, strText, DC.App.BaseApp.GetStringFormat("{0} - (chiusura: {1})", strText, DC.Core.Time.TimeUtils.TimeSpanDS(dateLastActivity)))

                            Dim imgTlsm As Image
                            Using icoSized As New Icon(ico, 16, 16)
                                imgTlsm = icoSized.ToBitmap
                            End Using

                            ' Reopens with the stored arguments, then deletes the history row
                            ' permanently so the entry leaves the menu. The lambda captures this
                            ' row.
                            Dim evtClick As EventHandler = Sub(sender As Object, e As EventArgs)
                                                               Parent.Open(args)
                                                               Me.RemoveContent(r)
                                                           End Sub

                            'New tool
                            Dim tls As New ToolStripMenuItem(strTextText, imgTlsm, evtClick)

                            If tlsm Is Nothing Then
                                tlsm = New List(Of ToolStripMenuItem) From {tls}
                            Else
                                ' The limit is checked only after adding, and not for the first
                                ' item, so the loop stops at 21 items: one more than
                                ' MAX_CLOSED_IN_SESSION.
                                tlsm.Add(tls)
                                'EXIT FOR CAUSE LIMIT ASSERTED
                                If tlsm.Count > MAX_CLOSED_IN_SESSION Then Exit For
                            End If
                        End If
                    Next
                End If

                ' An empty history yields one disabled placeholder item, so Nothing is returned
                ' only after an exception.
                If tlsm Is Nothing Then
                    'IF NOT EXIST BUILD MESSAGE
                    Dim tlsmFIX As New ToolStripMenuItem(DC.App.BaseApp.GetString("Nessuna finestra chiusa in questa sessione"))
                    tlsmFIX.Enabled = False

                    tlsm = New List(Of ToolStripMenuItem) From {tlsmFIX}
                End If

            Catch ex As Exception
                tlsm = Nothing
                DC.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            If tlsm Is Nothing OrElse tlsm.Count = 0 Then Return Nothing
            Return tlsm.ToArray
        End Function

        ''' <summary>
        ''' Aggiunge il contenuto nella coll CurrentContent
        ''' </summary>
        ''' <param name="sKey">ID del contenuto</param>
        ''' <param name="content">contenuto da gestire</param>
        ''' <returns>GUID valorizzato, NOTHING un errore</returns>
        ''' <remarks></remarks>
        Public Function AddContent(ByVal sKey As String, ByRef content As DockContent) As Guid
            Return AddContent(sKey, content, Nothing)
        End Function

        ''' <summary>
        ''' Aggiunge il contenuto nella coll CurrentContent
        ''' </summary>
        ''' <param name="sKey">ID del contenuto</param>
        ''' <param name="content">contenuto da gestire</param>
        ''' <param name="args">Open param dello stesso</param>
        ''' <returns>GUID valorizzato, NOTHING un errore</returns>
        ''' <remarks></remarks>
        Public Function AddContent(ByVal sKey As String, ByRef content As DockContent, ByRef args As OpenFormEventArgs) As Guid
            ' Guid.Empty signals failure to the caller.
            Dim res As Guid = Guid.Empty
            Try

                ' Crea un nuovo item nella collecion
                Dim row As DataRow = Me.CurrentContent.NewRow()

                ' GUID
                res = Guid.NewGuid

                ' Imposta i campi
                row("GUID") = res
                row("Key") = sKey
                row("State") = "CRE"
                row("Content") = content
                row("Args") = args
                row("LastActivity") = Now

                ' A close by the user keeps the row as history through soft removal. Any other
                ' close reason removes it permanently. The handler finds the row by the captured
                ' GUID; if the row was never added, Find returns Nothing and the close changes
                ' nothing.
                If TypeOf content Is System.Windows.Forms.Form Then
                    ' Collega l'handler alla chiusura
                    AddHandler DirectCast(content, System.Windows.Forms.Form).FormClosed,
                        Sub(sender As Object, e As FormClosedEventArgs)
                            ' Verifica se la form viene definitivamente chiusa 
                            If e.CloseReason = CloseReason.UserClosing Then
                                RemoveContent(res)
                            Else
                                RemoveContent(res, True)
                            End If
                        End Sub
                End If

                ' Aggiunge l'elemento alla collecion
                Me.CurrentContent.Rows.Add(row)
                ' Commits the row as Unchanged, so a later Delete followed by AcceptChanges
                ' removes it from the table.
                Me.CurrentContent.AcceptChanges()
            Catch ex As Exception
                res = Guid.Empty
                DC.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Rimuove un dataRow tramite GUID in modalità ADD
        ''' </summary>
        ''' <param name="gGUIDContent">Guid da rimuovere (Default state Add)</param>
        ''' <returns>True in caso di success False in caso di error</returns>
        ''' <remarks></remarks>
        Friend Function RemoveContent(ByVal gGUIDContent As Guid) As Boolean
            ' For an unknown GUID, Find returns Nothing and the call returns True without changes.
            Return RemoveContent(Me.CurrentContent.Rows.Find(gGUIDContent), False)
        End Function

        ''' <summary>
        ''' Rimuove un dataRow tramite GUID con più potere decisionale (Ada o Del)
        ''' </summary>
        ''' <param name="gGUIDContent">Guid da rimuovere</param>
        ''' <param name="boPermanent">True modalità DEL, False modalita' ADD (Default state Add)</param>
        ''' <returns>True in caso di success False in caso di error</returns>
        ''' <remarks></remarks>
        Friend Function RemoveContent(ByVal gGUIDContent As Guid, ByVal boPermanent As Boolean) As Boolean
            Return RemoveContent(Me.CurrentContent.Rows.Find(gGUIDContent), boPermanent)
        End Function

        ''' <summary>
        ''' Rimuove un dataRow tramite istanza in modalità DEL
        ''' </summary>
        ''' <param name="rowContent">Da rimuove</param>
        ''' <returns>True in caso di success False in caso di error</returns>
        ''' <remarks></remarks>
        Friend Function RemoveContent(ByVal rowContent As DataRow) As Boolean
            ' Passing a row defaults to permanent removal, unlike the GUID overload.
            Return RemoveContent(rowContent, True)
        End Function

        ''' <summary>
        ''' Rimuove un dataRow tramite GUID con più potere decisionale (Ada o Del)
        ''' </summary>
        ''' <param name="rowContent">istanza da rimuovere</param>
        ''' <param name="boPermanent">True modalità DEL, False modalita' ADD</param>
        ''' <returns>True in caso di success False in caso di error</returns>
        ''' <remarks></remarks>
        Friend Function RemoveContent(ByVal rowContent As DataRow, ByVal boPermanent As Boolean) As Boolean
            Dim res = False
            Try
                If rowContent IsNot Nothing Then
                    ' Rows already deleted or detached are skipped, so a second close event or
                    ' menu click does nothing and still returns True.
                    If rowContent.RowState <> DataRowState.Deleted AndAlso rowContent.RowState <> DataRowState.Detached Then
                        If boPermanent Then
                            rowContent.Delete()
                        Else
                            ' Soft removal copies the tab text and icon before dropping the
                            ' content reference, so the menu can show the entry after the form is
                            ' gone.
                            Dim frm As DockContent = If(rowContent.IsNull("Content"), Nothing, rowContent("Content"))
                            rowContent("State") = "DEL"
                            rowContent("LastActivity") = Now
                            If frm IsNot Nothing Then
                                rowContent("Text") = frm.TabText
                                rowContent("Icon") = DirectCast(frm, Form).Icon
                                rowContent("Content") = Nothing
                            End If
                        End If
                        ' After Delete this removes the row from the table outright. After a soft
                        ' removal it leaves the row Unchanged.
                        Me.CurrentContent.AcceptChanges()
                    End If
                End If
                res = True
            Catch ex As Exception
                res = False
                DC.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return res
        End Function

#End Region

#Region "Costructors"

        Public Sub New(ByRef cParentNEW As FormManager)
            cParent = cParentNEW
            ' The table is built on first access to CurrentContent.
            tableCurrentContent = Nothing
        End Sub

#End Region

    End Class

End Namespace
