' Saves the windows a user has open in a session manager to an encrypted string and reopens them
' from one. The in-memory form is a DataSet with three tables: one row per session, one row per
' content, and one row per content parameter. To save, call StoreSessionToDataSet to fill the
' DataSet from the manager's CurrentContent, then StoreSessionToString to encrypt it. To restore,
' call LoadStoredSessionFromString to decrypt and read it back, then LoadSessionFromDataSet or
' LoadContentFromGuid. Each content row is rebuilt into open-form event args and passed to the
' manager's Parent.Open. Both string methods build the cipher from the same session GUID and user
' GUID pair.
Imports Jallavik.Framework.Users
Imports System.IO
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.FormManager

Namespace WinManager

    Public Class SesManPersistor

#Region " Constants "

        ''' <summary>
        ''' The table names are written into the XML, so changing any of these constants changes the
        ''' stored format.
        ''' </summary>
        Public Const STORED_SESSION_DATASET As String = "StoredSession"
        Public Const STORED_SESSION_TABLENAME As String = "Session"
        Public Const STORED_SESSION_CONTENTS_TABLENAME As String = "Contents"
        Public Const STORED_SESSION_CONTENTS_ARGS_TABLENAME As String = "ContentsArgs"
        ''' <summary>
        ''' On load, only session rows whose Version equals this value are restored. Rows with any
        ''' other version are skipped without error.
        ''' </summary>
        Public Const SESSION_MANAGER_VERSION As Byte = 2 ' Versione attuale del SessionManager

#End Region

#Region " Construction & Destruction "

        ''' <summary>
        ''' Gives every field its default, for example Type "SYS" and RowState Unchanged. The public
        ''' constructors call this first and then set their own values.
        ''' </summary>
        Private Sub New()
            MyBase.New()

            cParent = Nothing
            gGUID = Guid.Empty
            sName = String.Empty
            sType = "SYS"
            sDescription = String.Empty
            dtLastStore = Date.MinValue
            iRowState = DataRowState.Unchanged
            dsStoredSession = Nothing
            iRestorableContentsCount = 0
        End Sub

        ''' <summary>
        ''' Each call gets a fresh random GUID, so two persistors built this way never share the
        ''' session key used for encryption.
        ''' </summary>
        Public Sub New(ByRef cParentNEW As clUtente, ByVal sNameNEW As String)
            Me.New(cParentNEW, sNameNEW, Guid.NewGuid, String.Empty)
        End Sub

        Public Sub New(ByRef cParentNEW As clUtente, ByVal sNameNEW As String, ByVal gGUIDNEW As Guid)
            Me.New(cParentNEW, sNameNEW, gGUIDNEW, String.Empty)
        End Sub

        ''' <summary>
        ''' Parent, Name and GUID are assigned before loading because LoadStoredSessionFromString
        ''' reads GUID and Parent.UserGUID. Loading runs with the throw flag set, so content that
        ''' cannot be decrypted or read makes the constructor throw instead of returning an empty
        ''' persistor.
        ''' </summary>
        Public Sub New(ByRef cParentNEW As clUtente, ByVal sNameNEW As String, ByVal gGUIDNEW As Guid, ByVal sContentNEW As String)
            Me.New()

            cParent = cParentNEW
            sName = sNameNEW
            gGUID = gGUIDNEW

            If Not String.IsNullOrEmpty(sContentNEW) Then
                LoadStoredSessionFromString(sContentNEW, True)
            End If

        End Sub

#End Region

#Region " Properties "

        Public Overridable Property Parent() As clUtente
            Get
                Return cParent
            End Get
            Protected Set(ByVal value As clUtente)
                cParent = value
            End Set
        End Property

        Public Overridable Property GUID() As Guid
            Get
                Return gGUID
            End Get
            Protected Set(ByVal value As Guid)
                If gGUID <> value Then
                    gGUID = value
                End If
            End Set
        End Property

        Public Overridable Property Name() As String
            Get
                Return sName
            End Get
            Protected Set(ByVal value As String)
                sName = value
            End Set
        End Property

        Public Overridable Property Type() As String
            Get
                Return sType
            End Get
            Set(ByVal value As String)
                sType = value
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return sDescription
            End Get
            Set(ByVal value As String)
                sDescription = value
            End Set
        End Property

        Public Overridable Property LastStore() As DateTime
            Get
                Return dtLastStore
            End Get
            Set(ByVal value As DateTime)
                dtLastStore = value
            End Set
        End Property

        ''' <summary>
        ''' This is the number of Contents rows after the last successful string store or load. It
        ''' is reset to 0 when either of those fails.
        ''' </summary>
        Public Overridable Property RestorableContentsCount() As Integer
            Get
                Return iRestorableContentsCount
            End Get
            Protected Set(ByVal value As Integer)
                iRestorableContentsCount = value
            End Set
        End Property

        Public Overridable Property RowState() As DataRowState
            Get
                Return iRowState
            End Get
            Friend Set(ByVal value As DataRowState)
                iRowState = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the three-table schema on first access and caches it. Every store and load method
        ''' goes through this getter, so they all share one DataSet instance.
        ''' </summary>
        Public Overridable Property StoredSession() As DataSet
            Get

                If dsStoredSession Is Nothing Then

                    Try

                        dsStoredSession = New DataSet(STORED_SESSION_DATASET)

                        ' Each GUID is a unique, non-null primary key. Name and Version are
                        ' required, and Type may be null.
                        Dim tableSession As New DataTable(STORED_SESSION_TABLENAME)
                        Dim cGUIDSession As DataColumn = tableSession.Columns.Add("GUID", GetType(Guid))
                        Dim cName As DataColumn = tableSession.Columns.Add("Name", GetType(String))
                        Dim cTypeColumn As DataColumn = tableSession.Columns.Add("Type", GetType(String))
                        Dim cVersion As DataColumn = tableSession.Columns.Add("Version", GetType(Byte))

                        cName.AllowDBNull = False
                        cVersion.AllowDBNull = False

                        cGUIDSession.AllowDBNull = False
                        cGUIDSession.Unique = True

                        tableSession.PrimaryKey = New DataColumn() {cGUIDSession}

                        ' Each row is one open window. GUIDP_Session points to its session row.
                        ' LastActivity holds a UTC Unix timestamp as a Long, not a Date. Object,
                        ' ObjectParent, ObjectGUID and Filter are optional.
                        Dim tableContents As New DataTable(STORED_SESSION_CONTENTS_TABLENAME)
                        Dim cGUIDContent As DataColumn = tableContents.Columns.Add("GUID", GetType(Guid))
                        Dim cGUIDSessionParent As DataColumn = tableContents.Columns.Add("GUIDP_Session", GetType(Guid))
                        Dim cKey As DataColumn = tableContents.Columns.Add("Key", GetType(String))
                        Dim cText As DataColumn = tableContents.Columns.Add("Text", GetType(String))
                        Dim cLastActivity As DataColumn = tableContents.Columns.Add("LastActivity", GetType(Long))
                        Dim cObject As DataColumn = tableContents.Columns.Add("Object", GetType(String))
                        Dim cObjectParent As DataColumn = tableContents.Columns.Add("ObjectParent", GetType(String))
                        Dim cObjectGUID As DataColumn = tableContents.Columns.Add("ObjectGUID", GetType(Guid))
                        Dim cFilter As DataColumn = tableContents.Columns.Add("Filter", GetType(String))

                        cGUIDSessionParent.AllowDBNull = False
                        cKey.AllowDBNull = False

                        cGUIDContent.AllowDBNull = False
                        cGUIDContent.Unique = True

                        tableContents.PrimaryKey = New DataColumn() {cGUIDContent}

                        ' This table has no primary key, so one content can have many parameter
                        ' rows. The table depends on each Key being unique per content, because
                        ' reloading adds them to a dictionary. Value is typed Object and must not
                        ' be null.
                        Dim tableContentsArgs As New DataTable(STORED_SESSION_CONTENTS_ARGS_TABLENAME)
                        Dim cGUIDContentParent As DataColumn = tableContentsArgs.Columns.Add("GUIDP_Content", GetType(Guid))
                        Dim cKeyArg As DataColumn = tableContentsArgs.Columns.Add("Key", GetType(String))
                        Dim cValue As DataColumn = tableContentsArgs.Columns.Add("Value", GetType(Object))

                        cGUIDContentParent.AllowDBNull = False
                        cKeyArg.AllowDBNull = False
                        cValue.AllowDBNull = False

                        ' No DataRelation links the tables. Rows are connected only by matching
                        ' GUID values, found with Select filters on GUIDP_Session and
                        ' GUIDP_Content.
                        dsStoredSession.Tables.AddRange(New DataTable() {tableSession, tableContents, tableContentsArgs})

                    Catch ex As Exception
                        ' If building the schema fails, the getter returns Nothing and tries again
                        ' on the next access. Callers then fail inside their own Try blocks when
                        ' they reach .Tables.
                        dsStoredSession = Nothing
                    End Try

                End If

                Return dsStoredSession

            End Get
            Protected Set(ByVal value As DataSet)
                dsStoredSession = value
            End Set
        End Property

        ''' <summary>
        ''' These back the properties above. dsStoredSession stays Nothing until StoredSession is
        ''' first read.
        ''' </summary>
        Private cParent As clUtente
        Private gGUID As Guid
        Private sName As String
        Private sType As String
        Private sDescription As String
        Private dtLastStore As Date
        Private iRestorableContentsCount As Integer
        Private iRowState As DataRowState
        Private dsStoredSession As DataSet

#End Region

#Region " Methods "

        ''' <summary>
        ''' Uses this persistor's GUID and Parent.UserGUID as the cipher inputs, so Parent must be
        ''' set.
        ''' </summary>
        Public Function StoreSessionToString() As String
            Return StoreSessionToString(GUID, Parent.UserGUID)
        End Function

        ''' <summary>
        ''' Returns an empty string on any failure. The error is logged, not thrown.
        ''' </summary>
        Public Function StoreSessionToString(ByVal gGUIDSessione As Guid, ByVal gGUIDUtente As Guid) As String

            Dim sContent As String = String.Empty

            Try

                ' Committing pending changes first means the XML holds plain current rows, with no
                ' before-and-after versions.
                StoredSession.AcceptChanges()

                RestorableContentsCount = StoredSession.Tables(STORED_SESSION_CONTENTS_TABLENAME).Rows.Count

                ' The load overloads build the cipher from the same two arguments. Text stored
                ' under one session and user pair is read back with that same pair.
                Dim cTDES As New clTripleDES(gGUIDSessione.ToString, gGUIDUtente)

                Using swContent As New StringWriter
                    ' WriteSchema stores column types with the data, so a later ReadXml gets Guid
                    ' and Long values back instead of strings.
                    StoredSession.WriteXml(swContent, XmlWriteMode.WriteSchema)

                    sContent = cTDES.Encrypt(swContent.ToString)
                    swContent.Close()
                End Using

            Catch ex As Exception
                sContent = String.Empty
                RestorableContentsCount = 0
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return sContent

        End Function

        ''' <summary>
        ''' Replaces the DataSet contents with a snapshot of the manager's open windows. It returns
        ''' False and logs the error on failure, and never throws.
        ''' </summary>
        Public Function StoreSessionToDataSet(ByRef cSessionManager As SesMan) As Boolean

            Dim boResult As Boolean = False

            Try

                Dim tableSession As DataTable = StoredSession.Tables(STORED_SESSION_TABLENAME)
                Dim tableContents As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_TABLENAME)
                Dim tableContentsArgs As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_ARGS_TABLENAME)

                ' Old rows are removed first, so each store is a full replacement rather than a
                ' merge. AcceptChanges then drops the deleted rows completely.
                tableContentsArgs.Rows.Clear()
                tableContents.Rows.Clear()
                tableSession.Rows.Clear()

                StoredSession.AcceptChanges()

                '======================================================================================================

                Dim rowSession As DataRow = tableSession.NewRow

                ' Exactly one session row is written, using this persistor's own identity and the
                ' current version.
                rowSession("GUID") = GUID
                rowSession("Name") = Name
                rowSession("Type") = Type
                rowSession("Version") = SESSION_MANAGER_VERSION

                tableSession.Rows.Add(rowSession)

                '======================================================================================================

                Dim aCurrentContent() As DataRow = cSessionManager.CurrentContent.Select(" State <> 'DEL' AND Content IS NOT NULL ", " LastActivity ASC ")

                ' The manager rows are filtered to skip windows marked 'DEL' and those with no
                ' Content, and are sorted by LastActivity ascending. Contents therefore receive
                ' rows in oldest-activity-first order.
                If aCurrentContent IsNot Nothing AndAlso aCurrentContent.Length <> 0 Then

                    For Each rowContent As DataRow In aCurrentContent

                        ' A window whose Args is null gets no row at all, because without args it
                        ' cannot be reopened.
                        Dim txArgs As Framework.UI.FormManager.Events.OpenFormEventArgs = If(rowContent.IsNull("Args"), Nothing, CType(rowContent("Args"), Framework.UI.FormManager.Events.OpenFormEventArgs))

                        If txArgs IsNot Nothing Then

                            Dim rowContentNew As DataRow = tableContents.NewRow

                            Dim gGUIDContent As Guid = CType(rowContent("GUID"), Guid)
                            Dim sKey As String = rowContent("Key").ToString
                            ' When Text is null, the Text of the Content control is used
                            ' untrimmed. A stored Text is trimmed. An empty result leaves the
                            ' column null.
                            Dim sText As String = If(rowContent.IsNull("Text"), CType(rowContent("Content"), Control).Text, rowContent("Text").ToString.Trim)
                            Dim dtLastActivity As Date = If(rowContent.IsNull("LastActivity"), Date.MinValue, CType(rowContent("LastActivity"), Date))

                            rowContentNew("GUID") = gGUIDContent
                            rowContentNew("GUIDP_Session") = GUID
                            rowContentNew("Key") = sKey

                            If Not String.IsNullOrEmpty(sText) Then
                                rowContentNew("Text") = sText
                            End If

                            ' Date.MinValue stands for "no activity" and leaves the column null.
                            ' Any other date is converted to a Unix timestamp to fit the Long
                            ' column.
                            If dtLastActivity <> Date.MinValue Then
                                rowContentNew("LastActivity") = Framework.Core.Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(dtLastActivity)
                            End If

                            If Not String.IsNullOrEmpty(txArgs.Object) Then
                                rowContentNew("Object") = txArgs.Object
                            End If

                            If Not String.IsNullOrEmpty(txArgs.ObjectParent) Then
                                rowContentNew("ObjectParent") = txArgs.ObjectParent
                            End If

                            ' Only document args carry an ObjectGUID and only manager-form args
                            ' carry a Filter. Any other args type stores neither. On load, the Key
                            ' suffix (.doc or .man) chooses the args type again.
                            If TypeOf txArgs Is Framework.UI.FormManager.Events.OpenDocFormEventArgs Then

                                rowContentNew("ObjectGUID") = CType(txArgs, Framework.UI.FormManager.Events.OpenDocFormEventArgs).ObjectGUID

                            ElseIf TypeOf txArgs Is Events.OpenManFormEventArgs Then

                                Dim sFilter As String = CType(txArgs, Events.OpenManFormEventArgs).Filter

                                If Not String.IsNullOrEmpty(sFilter) Then
                                    rowContentNew("Filter") = sFilter
                                End If

                            End If

                            tableContents.Rows.Add(rowContentNew)

                            ' Excluded parameters and those with value Nothing are skipped,
                            ' because Value does not allow null. For example, parameters {A=1,
                            ' B=Nothing} produce one ContentsArgs row, for A.
                            If txArgs.HasParameters Then

                                For Each parItem As KeyValuePair(Of String, Object) In txArgs.Parameters

                                    If txArgs.ExcludeParameter(parItem.Key) Then Continue For

                                    Dim oValue As Object = parItem.Value

                                    If oValue IsNot Nothing Then

                                        Dim rowContentArgNew As DataRow = tableContentsArgs.NewRow

                                        rowContentArgNew("GUIDP_Content") = gGUIDContent
                                        rowContentArgNew("Key") = parItem.Key
                                        rowContentArgNew("Value") = oValue

                                        tableContentsArgs.Rows.Add(rowContentArgNew)

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

                ' Commits the new rows, so StoreSessionToString's own AcceptChanges finds nothing
                ' pending.
                StoredSession.AcceptChanges()

                boResult = True

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' LastStore moves to the local Now only when the whole snapshot succeeded. A
                ' failed store keeps the previous time.
                If boResult Then LastStore = Now
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' These overloads default to this persistor's GUID and Parent.UserGUID, and to logging
        ''' errors instead of throwing them.
        ''' </summary>
        Public Function LoadStoredSessionFromString(ByVal sContent As String) As Boolean
            Return LoadStoredSessionFromString(GUID, Parent.UserGUID, sContent, False)
        End Function

        Public Function LoadStoredSessionFromString(ByVal sContent As String, ByVal boThrowExceptionIfError As Boolean) As Boolean
            Return LoadStoredSessionFromString(GUID, Parent.UserGUID, sContent, boThrowExceptionIfError)
        End Function

        Public Function LoadStoredSessionFromString(ByVal gGUIDSessione As Guid, ByVal gGUIDUtente As Guid, ByVal sContent As String) As Boolean
            Return LoadStoredSessionFromString(gGUIDSessione, gGUIDUtente, sContent, False)
        End Function

        ''' <summary>
        ''' Decrypts the string and reads its XML into StoredSession. It does not reopen any window;
        ''' that is left to LoadSessionFromDataSet or LoadContentFromGuid.
        ''' </summary>
        Public Function LoadStoredSessionFromString(ByVal gGUIDSessione As Guid, ByVal gGUIDUtente As Guid, ByVal sContent As String, ByVal boThrowExceptionIfError As Boolean) As Boolean

            Dim boResult As Boolean = False

            Try

                ' An empty string is reported as an ArgumentNullException. Like any other error,
                ' it is thrown or only logged depending on the flag.
                If String.IsNullOrEmpty(sContent) Then Throw New ArgumentNullException("content")

                ' The count is cleared before decryption. If an error is rethrown, the count stays
                ' 0 and does not keep an old value.
                RestorableContentsCount = 0

                Dim cTDES As New clTripleDES(gGUIDSessione.ToString, gGUIDUtente)
                Dim sDecryptedContent As String = cTDES.Decrypt(sContent)

                Using stringReader As StringReader = New StringReader(sDecryptedContent)
                    ' ReadXml adds the rows to the tables already held by StoredSession; it does
                    ' not clear them first.
                    StoredSession.ReadXml(stringReader)
                    stringReader.Close()
                End Using

                StoredSession.AcceptChanges()

                ' Counts every content row now in the DataSet, for all sessions and versions.
                RestorableContentsCount = StoredSession.Tables(STORED_SESSION_CONTENTS_TABLENAME).Rows.Count

                boResult = True

            Catch ex As Exception When Not boThrowExceptionIfError
                boResult = False
                RestorableContentsCount = 0
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' Returns True whenever the session table has rows, even if nothing could be reopened. It
        ''' returns False only when the table is empty or an exception occurs.
        ''' </summary>
        Public Function LoadSessionFromDataSet(ByRef cSessionManager As SesMan, ByVal boPreserveCurrentContent As Boolean) As Boolean

            Dim boResult As Boolean = False

            Try

                Dim tableSession As DataTable = StoredSession.Tables(STORED_SESSION_TABLENAME)
                Dim iOpenContentsCount As Integer = 0

                If tableSession.Rows.Count <> 0 Then

                    ' When existing windows are not preserved, they are closed before anything is
                    ' reopened, and they stay closed even if no stored content opens.
                    If Not boPreserveCurrentContent Then
                        cSessionManager.CloseCurrentContents()
                    End If

                    Dim tableContents As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_TABLENAME)

                    Dim tableContentsArgs As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_ARGS_TABLENAME)

                    For Each rowSession As DataRow In tableSession.Rows

                        ' Sessions with another version byte are skipped without any error.
                        If CType(rowSession("Version"), Byte) = SESSION_MANAGER_VERSION Then

                            Dim gGUID As Guid = CType(rowSession("GUID"), Guid)
                            ' The local gGUID hides the field of the same name. The field is
                            ' changed only through Me.GUID below.
                            Dim sFilter As String = String.Format(" GUIDP_Session = '{0}' ", gGUID.ToString)
                            Dim aContents() As DataRow = tableContents.Select(sFilter)

                            If aContents IsNot Nothing AndAlso aContents.Length <> 0 Then

                                ' The persistor takes on the identity of the last matching session
                                ' row that has contents. A session without contents leaves GUID,
                                ' Name and Type unchanged.
                                Me.GUID = gGUID
                                Me.Name = CType(rowSession("Name"), String)
                                Me.Type = CType(rowSession("Type"), String)

                                For Each rowContent As DataRow In aContents
                                    ' A content that fails to open is not counted and does not
                                    ' stop the loop. An exception from proLoadContentFromDataRow,
                                    ' however, ends the whole restore with False.
                                    If proLoadContentFromDataRow(cSessionManager, rowContent, tableContentsArgs) Then
                                        iOpenContentsCount += 1
                                    End If
                                Next

                            End If

                        End If

                    Next

                    boResult = True

                End If

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' Reopens one stored window, chosen by its content GUID, without closing anything. It
        ''' needs a loaded session row, and returns False when the GUID is not in Contents.
        ''' </summary>
        Public Function LoadContentFromGuid(ByRef cSessionManager As SesMan, ByVal gGUIDContent As Guid) As Boolean

            Dim boResult As Boolean = False

            Try

                Dim tableSession As DataTable = StoredSession.Tables(STORED_SESSION_TABLENAME)

                If tableSession.Rows.Count <> 0 Then

                    Dim tableContents As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_TABLENAME)
                    ' Find searches the GUID primary key set by the StoredSession schema.
                    Dim rowContent As DataRow = tableContents.Rows.Find(gGUIDContent)

                    If rowContent IsNot Nothing Then

                        Dim tableContentsArgs As DataTable = StoredSession.Tables(STORED_SESSION_CONTENTS_ARGS_TABLENAME)

                        boResult = proLoadContentFromDataRow(cSessionManager, rowContent, tableContentsArgs)

                    End If

                End If

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' Rebuilds open-form args from one Contents row and its ContentsArgs rows, then asks
        ''' cSessionManager.Parent to open them. The result is whatever Open returns, or False when
        ''' no args could be built.
        ''' </summary>
        Protected Overridable Function proLoadContentFromDataRow(ByRef cSessionManager As SesMan, ByRef rowContent As DataRow, ByRef tableContentsArgs As DataTable) As Boolean
            Dim boResult As Boolean = False

            Dim gGUIDContent As Guid = CType(rowContent("GUID"), Guid)
            Dim sKey As String = rowContent("Key").ToString

            ' A content with an empty Key cannot be mapped to a form type, so it is reported as
            ' not opened.
            If String.IsNullOrEmpty(sKey) Then Return boResult

            ' Null optional columns become empty strings, so the args constructors never receive
            ' DBNull.
            Dim sObject As String = If(rowContent.IsNull("Object"), String.Empty, rowContent("Object").ToString)
            Dim sObjectParent As String = If(rowContent.IsNull("ObjectParent"), String.Empty, rowContent("ObjectParent").ToString)

            Dim dictParameters As Dictionary(Of String, Object) = Nothing

            'Carico i soli argomenti del contenuto corrente
            Dim sContentAriftFilter As String = String.Format(" GUIDP_Content = '{0}' ", gGUIDContent.ToString)

            'Creo l'oggetto EventArgs degli argomenti da passare al SessionManager
            Dim ftxArgsForm As Framework.UI.FormManager.Events.OpenFormEventArgs = Nothing

            ' The parameter rows of this content are found by GUIDP_Content. When there are none,
            ' dictParameters stays Nothing rather than an empty dictionary.
            Dim aContentArgs() As DataRow = tableContentsArgs.Select(sContentAriftFilter)
            'Creo una collezione di argomenti di tipo Key/Values pair
            If aContentArgs IsNot Nothing AndAlso aContentArgs.Length <> 0 Then
                For Each rowContent_Arg As DataRow In aContentArgs
                    Dim sKeyArg As String = rowContent_Arg("Key").ToString
                    Dim oValue As Object = rowContent_Arg("Value")

                    If dictParameters Is Nothing Then
                        dictParameters = New Dictionary(Of String, Object) From {{sKeyArg, oValue}}
                    Else
                        ' Dictionary.Add throws on a repeated Key. Two parameter rows with the
                        ' same Key for one content therefore make this method throw instead of
                        ' returning False.
                        dictParameters.Add(sKeyArg, oValue)
                    End If
                Next
            End If

            'Creo l'oggetto EventArgs del contenuto corrente in base alla chiave se questo è un documento o una maschera
            If sKey.EndsWith(".doc") Then

                ' The ".doc" suffix check is case-sensitive. A null ObjectGUID becomes Guid.Empty.
                Dim gObject As Guid = If(rowContent.IsNull("ObjectGUID"), Guid.Empty, CType(rowContent("ObjectGUID"), Guid))

                ftxArgsForm = New Framework.UI.FormManager.Events.OpenDocFormEventArgs(sObject, sObjectParent, gObject, dictParameters)

            ElseIf sKey.EndsWith(".man") Then

                ' The ".man" branch rebuilds manager-form args with the stored Filter, or an empty
                ' string when there is none. A Key with any other suffix builds no args, so
                ' nothing is opened.
                Dim sFilter As String = If(rowContent.IsNull("Filter"), String.Empty, rowContent("Filter").ToString)

                ftxArgsForm = New Events.OpenManFormEventArgs(sObject, sObjectParent, sFilter, dictParameters)

            End If

            'Avvio l'apertura del contenuto
            If ftxArgsForm IsNot Nothing Then boResult = cSessionManager.Parent.Open(ftxArgsForm)

            ' This is True only when Parent.Open reported success for the rebuilt args.
            Return boResult
        End Function

#End Region

    End Class

End Namespace
