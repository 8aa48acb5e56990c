Imports Jallavik.Framework.App
Imports Jallavik.Framework.Extensions
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet

Namespace WinManager.Extensions
''' <summary>
''' A user's sessions live in Campi under "SESSION.&lt;name&gt;", and their names are listed under
''' "SESSIONS".
''' </summary>
Public Module clUtenteExtensions

    ''' <summary>
    ''' Returns 0 after a normal run and Integer.MinValue after a logged outer exception. Rows are
    ''' skipped when Tipo is null or not "SYS", when Versione is not 2, or when a session with that
    ''' name already exists.
    ''' </summary>
    Public Function ImportSessions(ByRef cSelectedUser As clUtente, ByVal rowsSource() As UtenteSessioneRow) As Integer
        ImportSessions = 0

        Try
            If Not rowsSource Is Nothing AndAlso rowsSource.Length > 0 Then
                'Ciclo per ogni riga
                For Each row In rowsSource
                    'Controllo sul tipo della sessione (= una sessione di sysmac)
                    If Not row.IsTipoNull AndAlso row.Tipo = "SYS" Then
                        'Versione del tracciato (= 2)
                        If row.Versione = 2 Then
                            ' The CI value is the session name. If two rows share a CI, the first
                            ' one wins, because GetSession finds it for the second.
                            Dim sSessionName As String = row.CI

                            'Carica la sessione se non è già stata caricata
                            Dim cSesMan As SesManPersistor = GetSession(cSelectedUser, sSessionName)
                            If cSesMan Is Nothing Then
                                Dim cNewSesMan As SesManPersistor = Nothing
                                ' A failure building one row's session drops only that row, and
                                ' the loop continues with the rest.
                                Try
                                    cNewSesMan = New SesManPersistor(cSelectedUser, sSessionName, row.GUID, row.Contenuto)
                                    If Not cNewSesMan Is Nothing Then
                                        If Not row.IsDSNull Then
                                            cNewSesMan.Description = row.DS
                                        End If
                                        If Not row.IsdtCreazioneNull Then
                                            cNewSesMan.LastStore = row.dtCreazione
                                        End If
                                        ' Marked Unchanged because the session mirrors a row that
                                        ' is already stored.
                                        cNewSesMan.RowState = DataRowState.Unchanged
                                    End If
                                Catch ex As Exception
                                    cNewSesMan = Nothing
                                Finally
                                    ' A session is registered only when construction succeeded.
                                    ' The catch sets it to Nothing, so a failed row stores
                                    ' nothing.
                                    If Not cNewSesMan Is Nothing Then
                                        SetSession(cSelectedUser, sSessionName, cNewSesMan)
                                    End If
                                End Try

                            End If

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return Integer.MinValue
        End Try

    End Function

    ''' <summary>
    ''' Crea una riga di sessione utente a partire da una sessione manager
    ''' </summary>
    ''' <param name="cSelectedUser"></param>
    ''' <param name="sName"></param>
    ''' <param name="cSesMan"></param>
    ''' <param name="tableDestination"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExportSession(ByRef cSelectedUser As clUtente, ByVal sName As String, ByVal cSesMan As SesMan, ByRef tableDestination As UtenteSessioneDataTable) As UtenteSessioneRow
        ' Returns the written row. Returns Nothing for an empty name, a Nothing session or table,
        ' a failed store, empty content, or an exception.
        ExportSession = Nothing

        Try
            If Not String.IsNullOrEmpty(sName) AndAlso Not cSesMan Is Nothing AndAlso Not tableDestination Is Nothing Then
                'Carica la sessione se non è già stata caricata
                Dim cSesMan1 As SesManPersistor = GetSession(cSelectedUser, sName)
                ' Detached marks a session the user does not hold yet, so the final step knows to
                ' register it. An existing session starts as Unchanged.
                If cSesMan1 Is Nothing Then
                    cSesMan1 = New SesManPersistor(cSelectedUser, sName)
                    cSesMan1.RowState = DataRowState.Detached
                Else
                    cSesMan1.RowState = DataRowState.Unchanged
                End If

                If cSesMan1.StoreSessionToDataSet(cSesMan) Then
                    Dim sContenuto As String = cSesMan1.StoreSessionToString
                    If Not String.IsNullOrEmpty(sContenuto) Then
                        ' A row with the same GUID is updated in place. Otherwise a new row is
                        ' created and added to the table only after all its fields are set.
                        ExportSession = tableDestination.FindByGUID(cSesMan1.GUID)
                        If ExportSession Is Nothing Then
                            ExportSession = tableDestination.NewUtenteSessioneRow
                            ExportSession.GUID = cSesMan1.GUID
                        End If
                        ExportSession.GUIDP_Utente = cSelectedUser.UserGUID
                        ExportSession.CI = sName
                        ExportSession.Contenuto = sContenuto
                        ' ImportSessions reads back only rows whose Tipo is "SYS" and whose
                        ' Versione is 2.
                        ExportSession.Tipo = cSesMan1.Type
                        ExportSession.Versione = 2
                        ' A LastStore equal to its type's default is exported as a null
                        ' dtCreazione.
                        If cSesMan1.LastStore <> Nothing Then
                            ExportSession.dtCreazione = cSesMan1.LastStore
                        Else
                            ExportSession.SetdtCreazioneNull()
                        End If
                        If Not String.IsNullOrEmpty(cSesMan1.Description) Then
                            ExportSession.DS = cSesMan1.Description
                        Else
                            ExportSession.SetDSNull()
                        End If
                        If ExportSession.RowState = DataRowState.Detached Then
                            tableDestination.AddUtenteSessioneRow(ExportSession)
                        End If
                    End If
                End If

                'AGGIORNA LO STATO DELLA SESSIONE
                If Not ExportSession Is Nothing Then
                    ' Runs only when a row was produced. A new session becomes Added and is
                    ' attached to the user; an existing one becomes Modified. If no row was
                    ' produced, the state set earlier stays.
                    If cSesMan1.RowState = DataRowState.Detached Then
                        cSesMan1.RowState = DataRowState.Added
                        'Aggancia la sessione
                        SetSession(cSelectedUser, sName, cSesMan1)
                    Else
                        cSesMan1.RowState = DataRowState.Modified
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            ExportSession = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Recupera una sessione memorizzata all'interno dell'utente
    ''' </summary>
    ''' <param name="cSelectedUser"></param>
    ''' <param name="sName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetSession(ByRef cSelectedUser As clUtente, ByVal sName As String) As SesManPersistor
        ' Same key format as SetSession. A name with no stored session returns whatever Campi
        ' gives for a missing key.
        Dim sSessionKey As String = String.Format("SESSION.{0}", sName)
        'NOTA: non c'è bisogno di distinguere il tipo della sessione in memoria e quella storica in quanto l'utente mantiene traccia di uno stesso nome sessione a prescindere del fatto che questo provenga dal database o dal disco
        Return cSelectedUser.Campi(sSessionKey)
    End Function

    ''' <summary>
    ''' Memorizza la sessione all'interno dell'utente
    ''' </summary>
    ''' <param name="cSelectedUser"></param>
    ''' <param name="sName"></param>
    ''' <param name="cSesPer"></param>
    ''' <remarks></remarks>
    Public Sub SetSession(ByRef cSelectedUser As clUtente, ByVal sName As String, ByVal cSesPer As SesManPersistor)
        Dim sSessionKey As String = String.Format("SESSION.{0}", sName)

        'Prima aggiunge il nome della sessione a quelli memorizzati
        Dim lstUserSessions As List(Of String) = cSelectedUser.Campi("SESSIONS", New List(Of String)(10))
        If Not lstUserSessions.Contains(sName) Then
            lstUserSessions.Add(sName)
        End If
        'Poi memorizza la sessione da fare loadare
        cSelectedUser.Campi(sSessionKey) = cSesPer
        ' The list is written back after the session, so "SESSIONS" lists the name only once the
        ' session itself is stored.
        cSelectedUser.Campi("SESSIONS") = lstUserSessions
    End Sub

#Region " Ultima sessione caricata "

    ''' <summary>
    ''' Ritorna la chiave per il recupero dell'ultima sessione caricata dall'utente visualizzazione caricata
    ''' </summary>
    ''' <param name="cSelectedUser"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetLastRestoredSession(ByRef cSelectedUser As clUtente) As String
        ' Returns an empty string when no last session is stored.
        Return cSelectedUser.Campi("SESSIONLAST", String.Empty).ToString
    End Function

    ''' <summary>
    '''  Assegna la chiave per il recupero dell'ultima sessione caricata dall'utente visualizzazione caricata
    ''' </summary>
    ''' <param name="cSelectedUser"></param>
    ''' <param name="sName"></param>
    ''' <remarks></remarks>
    Public Sub SetLastRestoredSession(ByRef cSelectedUser As clUtente, ByVal sName As String)
        cSelectedUser.Campi("SESSIONLAST") = sName
    End Sub


#End Region

End Module
End Namespace
