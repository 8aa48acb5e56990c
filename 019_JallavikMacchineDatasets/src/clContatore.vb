' Hands out next numbers and document codes, and keeps statistics counters, using the rows of the
' Contatore table in a typed dataset. The constructor stores the connection string and dataset and
' calls Fill, whose outcome is kept in flFilled; the code-based GetCounter gives an empty result
' until a load has succeeded. GetCounter by code and GetCounterStats find or create rows through
' proGetCounterRow and change them only in memory, so Update must follow to write added and
' modified rows back. The table-name GetCounter, GetCounterStats and GetLinea open their own
' SqlConnection from ConnectionString on each call. GetAR builds codes from the AR rows already
' attached to a scheda, not from Contatore.
Imports System.Data.SqlClient

Public Class clContatore
    ''' <summary>
    ''' The caller's dataset object, held by reference: rows added or changed in its Contatore table
    ''' are seen by the caller and are what Update sends to the database.
    ''' </summary>
    Private dsCEM As cemfuDataSet
    Private sConnectionString As String
    ''' <summary>
    ''' Set only by Fill, to the outcome of the latest load; GetCounter by code checks it before
    ''' touching any counter row.
    ''' </summary>
    Private flFilled As Boolean

    Public Property ConnectionString() As String
        Get
            Return sConnectionString
        End Get
        Protected Set(ByVal value As String)
            sConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene l'ultimo numero disponibile sul DB.
    ''' NOTA: questa funzione non è adatta agli accessi concorrenziali!
    ''' </summary>
    ''' <param name="sTableName">Nome della tabella</param>
    ''' <param name="sWhereADD">Condizioni WHERE aggiuntive (senza il WHERE!)</param>
    ''' <returns>Prossimo numero in stringa formattata con 0 a sinistra</returns>
    Public Function GetCounter(ByVal sTableName As String, ByVal sWhereADD As String) As String
        ' Callers get "001" for an empty table, and an empty string when the connection or query
        ' fails, so a failure is never taken for a fresh number.
        Dim sResult As String = "001"

        Try
            'ottiene info contatore
            Using conSCNB As New SqlConnection(ConnectionString)
                conSCNB.Open()

                If (conSCNB.State = ConnectionState.Open) Then
                    'ottiene il conteggio
                    If Not String.IsNullOrEmpty(sWhereADD.Trim()) Then
                        sWhereADD = String.Format(" WHERE {0}", sWhereADD)
                    End If

                    ' For table Macchina and condition "flLinea = 1" the text becomes "SELECT
                    ' Count(GUID) FROM dbo.Macchina  WHERE flLinea = 1;", so the next number
                    ' follows the count of matching rows, not the highest value stored.
                    Dim sSELECT As String = String.Format("SELECT Count(GUID) FROM dbo.{0} {1};", sTableName, sWhereADD)

                    Using cmdSCNB As New SqlCommand(sSELECT, conSCNB)
                        Dim iCounter As Integer = cmdSCNB.ExecuteScalar()

                        iCounter += 1

                        ' The format pads to at least three digits: 41 rows give 42 and "042",
                        ' while 1234 rows give "1235" with no cut.
                        sResult = String.Format("{0:000}", iCounter)
                    End Using

                    conSCNB.Close()
                End If
            End Using
        Catch ex As Exception
            sResult = String.Empty
        End Try

        'ritorna risultato funzione
        Return sResult
    End Function

    ''' <summary>
    ''' Restituisce il valore successivo del contatore specificato.
    ''' </summary>
    ''' <param name="sCounterCI">Codice contatore da trovare nella tabella Contatore.</param>
    ''' <returns>Valore successivo del contatore.</returns>
    ''' <remarks>
    ''' ATTENZIONE!
    ''' Il valore restituito è già preformattato in stringa, il contatore interno è
    ''' però numerico, quindi i calcoli restituiti e/o memorizzati nella tabella dei
    ''' contatori sono aritmetici e non di stringa.
    ''' </remarks>
    Public Function GetCounter(ByVal sCounterCI As String) As String
        ' This is returned unchanged when the code is empty or the lookup fails. When the stored
        ' counters could not be loaded the result is empty: a counter made anew would restart from
        ' Minimo and repeat numbers already given.
        Dim sResult As String = "000001"

        Try
            ' Codes match regardless of case because they are uppercased first; a Nothing code
            ' throws here and the Catch leaves the default "000001".
            sCounterCI = sCounterCI.ToUpperInvariant()

            If Not flFilled Then
                sResult = String.Empty
            ElseIf Not String.IsNullOrEmpty(sCounterCI) Then
                'definisce ID contatore
                Dim iCounterID As Integer = 0

                ' Only "FASCICOLOTECNICO.CI" has its own row (ID 10); every other code maps to ID
                ' 0, so all of them share one row whose CI is the code that created it.
                Select Case sCounterCI
                    Case "FASCICOLOTECNICO.CI"
                        iCounterID = 10
                    Case Else
                        iCounterID = 0
                End Select

                ' Finds the row by ID or creates it in the dataset with Valore at Minimo, so a new
                ' counter's first number is Minimo plus one.
                Dim rowCounter As cemfuDataSet.ContatoreRow = proGetCounterRow(iCounterID, sCounterCI)

                If rowCounter IsNot Nothing Then
                    'incrementa il valore
                    rowCounter.Valore += 1

                    ' Wraps past the top: with Massimo 999999 and Valore 999999 the increment
                    ' gives 1000000, which resets to Minimo + 1 = 1, so Minimo itself is never
                    ' handed out.
                    If rowCounter.Valore > rowCounter.Massimo Then
                        rowCounter.Valore = rowCounter.Minimo + 1
                    End If

                    'formatta il nuovo valore con la maschera previsto (se presente)
                    If Not rowCounter.IsMascheraNull() AndAlso Not String.IsNullOrEmpty(rowCounter.Maschera.Trim()) Then
                        ' Maschera is a numeric format string; with the default "000000" a Valore
                        ' of 42 gives "000042". The incremented row is only in memory until Update
                        ' runs.
                        sResult = rowCounter.Valore.ToString(rowCounter.Maschera)
                    Else
                        sResult = rowCounter.Valore.ToString()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ' Still "000001" when the code was empty or an exception was caught after the increment
        ' started.
        Return sResult
    End Function

    ''' <summary>
    ''' Restituisce i valori statistici di ogni tipologia del FT.
    ''' </summary>
    ''' <param name="tableTipo">DataTable delle tipologie del FT.</param>
    ''' <param name="dicStatsKeyDS">Dictionary with key=DISTINCT NON UNIVOCO dei conteggi e value=conteggio.</param>
    ''' <param name="dicStatsKeyCI">Dictionary with key=CODICE UNIVOCO dei conteggi e value=conteggio.</param>
    Public Function GetCounterStats(ByVal tableTipo As DataTable, ByRef dicStatsKeyDS As Generic.Dictionary(Of String, Integer), ByRef dicStatsKeyCI As Generic.Dictionary(Of String, Integer)) As Integer
        ' Counts the reader rows and legacy queries that got a counter row; it is the return value
        ' and appears in the total keys.
        Dim iTipi As Integer = 0
        Dim iTotale As Integer = 0
        Dim sFormatCI As String = "STATS.{0}"
        Dim sDefault_DS As String = "FT* - Documenti del FT di altro tipo"

        Try
            ' The query text comes from the resources and must return Tipo and Valore columns, one
            ' row per type.
            Dim sSelect As String = My.Resources.ResourceManager.GetString("select_getcounterstats_1")

            Using conSCNB As New SqlConnection(ConnectionString)
                conSCNB.Open()

                Using cmdSCNB As New SqlCommand(sSelect, conSCNB)
                    ' Five seconds, after which the command throws and the outer Catch ends this
                    ' first pass.
                    cmdSCNB.CommandTimeout = 5

                    'recupera le sole distinte esistenti
                    Using dNow As SqlDataReader = cmdSCNB.ExecuteReader()
                        Do While dNow.Read()
                            Dim sNow_Tipo As String = dNow.Item("Tipo").ToString()
                            Dim iNow_Valore As Integer = dNow.Item("Valore")

                            'ora cerca il record originale
                            Dim iValore As Integer = iNow_Valore
                            ' Rows.Find needs a primary key on tableTipo matching the Tipo values;
                            ' without one it throws and the first pass stops.
                            Dim rowTipo As DataRow = tableTipo.Rows.Find(sNow_Tipo)
                            Dim sTipo As String = If(rowTipo Is Nothing, "FT*", sNow_Tipo)
                            ' Types not found in tableTipo are grouped as "FT*" with counter ID
                            ' 1011, so they share one counter row and one key in each dictionary
                            ' and their values add up.
                            Dim iOrder As Integer = If(rowTipo Is Nothing, 1011, CInt(rowTipo.Item("Order")))
                            Dim sCounterCI As String = String.Format(sFormatCI, sTipo)
                            Dim sCounterDS As String = String.Format("{0} ({1})", If(rowTipo Is Nothing, sDefault_DS, rowTipo.Item("DS").ToString()), sTipo)
                            ' The type's Order value is used as the Contatore ID, so types sharing
                            ' an Order share a counter row.
                            Dim rowCounter As cemfuDataSet.ContatoreRow = proGetCounterRow(iOrder, sCounterCI, sCounterDS)

                            'incrementa i valori
                            If dicStatsKeyDS Is Nothing Then
                                dicStatsKeyDS = New Dictionary(Of String, Integer) From {{sCounterDS, iValore}}
                            Else
                                Dim iTmpFind As Integer = 0
                                If dicStatsKeyDS.TryGetValue(sCounterDS, iTmpFind) Then
                                    iValore = iTmpFind + iNow_Valore
                                    dicStatsKeyDS(sCounterDS) = iValore
                                Else
                                    dicStatsKeyDS.Add(sCounterDS, iValore)
                                End If
                            End If

                            If dicStatsKeyCI Is Nothing Then
                                ' This dictionary is keyed by the plain type or "FT*", not by the
                                ' "STATS." code stored in the counter row.
                                dicStatsKeyCI = New Dictionary(Of String, Integer) From {{sTipo, iValore}}
                            Else
                                Dim iTmpFind As Integer = 0
                                If dicStatsKeyCI.TryGetValue(sTipo, iTmpFind) Then
                                    iValore = iTmpFind + iNow_Valore
                                    dicStatsKeyCI(sTipo) = iValore
                                Else
                                    dicStatsKeyCI.Add(sTipo, iValore)
                                End If
                            End If

                            If rowCounter IsNot Nothing Then
                                ' The row holds the running sum for its key, while iTotale adds
                                ' only this reader row's own value.
                                rowCounter.Valore = iValore

                                iTotale += iNow_Valore
                                iTipi += 1
                            End If
                        Loop
                    End Using
                End Using
            End Using
        Catch ex As Exception

        Finally
            ' In Finally, so totals for the rows read so far are still added after a failure part
            ' way through; they cover only the first pass, not the legacy values below.
            If iTipi > 0 Then
                If dicStatsKeyDS IsNot Nothing Then
                    dicStatsKeyDS.Add(String.Format("Totale per tutti i {0} tipi di documento", iTipi), iTotale)
                End If

                If dicStatsKeyCI IsNot Nothing Then
                    dicStatsKeyCI.Add(String.Format("TOT.{0}", iTipi), iTotale)
                End If
            End If
        End Try

        'recupera i valori dei legacy AR
        Dim dicLegacy As New Generic.Dictionary(Of String, String) From {{"select_getcounterstats_3", "LGC.AS.NC"}, {"select_getcounterstats_4", "LGC.AS.CD"}}

        For Each kvpNow As KeyValuePair(Of String, String) In dicLegacy
            Try
                Dim sSelect As String = My.Resources.ResourceManager.GetString(kvpNow.Key)

                sDefault_DS = If(kvpNow.Value = "LGC.AS.NC", "LGC - Valutazioni del rischio legacy non compatibili", "LGC - Valutazioni del rischio legacy convertite")

                Using conSCNB As New SqlConnection(ConnectionString)
                    conSCNB.Open()

                    Using cmdSCNB As New SqlCommand(sSelect, conSCNB)
                        cmdSCNB.CommandTimeout = 5

                        Dim oValore As Object = cmdSCNB.ExecuteScalar()

                        ' A result that is Nothing or not numeric is skipped, with no dictionary
                        ' entry or counter row.
                        If oValore IsNot Nothing AndAlso IsNumeric(oValore) Then
                            Dim iNow_Valore As Integer = oValore
                            ' Legacy counters use fixed IDs 1013 and 1014, apart from the 1011
                            ' used for unknown types.
                            Dim iOrder As Integer = If(kvpNow.Value = "LGC.AS.NC", 1013, 1014)
                            Dim sCounterCI As String = String.Format(sFormatCI, kvpNow.Value)
                            Dim sCounterDS As String = String.Format("{0} ({1})", sDefault_DS, kvpNow.Value)
                            Dim rowCounter As cemfuDataSet.ContatoreRow = proGetCounterRow(iOrder, sCounterCI, sCounterDS)

                            'incrementa i valori
                            If dicStatsKeyDS Is Nothing Then
                                dicStatsKeyDS = New Dictionary(Of String, Integer) From {{sCounterDS, iNow_Valore}}
                            Else
                                ' Values here are added, not summed, so a key already present
                                ' makes Add throw, and the Catch below skips this legacy entry.
                                dicStatsKeyDS.Add(sCounterDS, iNow_Valore)
                            End If

                            If dicStatsKeyCI Is Nothing Then
                                dicStatsKeyCI = New Dictionary(Of String, Integer) From {{kvpNow.Value, iNow_Valore}}
                            Else
                                dicStatsKeyCI.Add(kvpNow.Value, iNow_Valore)
                            End If

                            If rowCounter IsNot Nothing Then
                                rowCounter.Valore = iNow_Valore

                                ' Legacy counters raise iTipi for the return value, but the total
                                ' keys were already written and do not include them.
                                iTipi += 1
                            End If
                        End If
                    End Using

                    conSCNB.Close()
                End Using
            Catch ex As Exception

            End Try
        Next

        Return iTipi
    End Function

    ''' <summary>
    ''' Restituisce il GUID della linea.
    ''' </summary>
    ''' <param name="gGUIDProgetto">GUID del progetto</param>
    ''' <returns>GUID linea</returns>
    Public Function GetLinea(ByVal gGUIDProgetto As Guid) As Guid
        Dim gResult As Guid = Guid.Empty

        Try
            'ottiene GUID della linea del progetto
            Using conCERT As New SqlConnection(ConnectionString)
                conCERT.Open()

                If conCERT.State = ConnectionState.Open Then
                    ' TOP 1 has no ORDER BY, so when several rows of the project match, the query
                    ' does not fix which GUID comes back.
                    Dim sSelect As String = " SELECT TOP 1 [GUID] FROM dbo.Macchina WHERE GUIDP_Macchina is not null AND flLinea = 1 AND GUIDP_Progetto = @ProgettoGUID "

                    Using cmdCERT As New SqlCommand(sSelect, conCERT)
                        cmdCERT.Parameters.Add("ProgettoGUID", SqlDbType.UniqueIdentifier)
                        cmdCERT.Parameters.Item("ProgettoGUID").Value = gGUIDProgetto

                        Dim oValue As Object = cmdCERT.ExecuteScalar()

                        ' No row gives Nothing and a NULL column gives DBNull; both give
                        ' Guid.Empty, just as a failed connection or query does.
                        If oValue Is Nothing OrElse IsDBNull(oValue) Then
                            gResult = Guid.Empty
                        Else
                            gResult = oValue
                        End If
                    End Using

                    conCERT.Close()
                End If
            End Using
        Catch ex As Exception
            gResult = Guid.Empty
        End Try

        Return gResult
    End Function

    ''' <summary>
    ''' Restituisce il codice relativo ad una VR in relazione alla data dei lavori e informazioni correlate.
    ''' </summary>
    Public Function GetAR(ByVal rowARModello As cemfuDataSet.docFTVRSchedaARRow, ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow) As String
        Dim sResult As String = String.Empty

        Try

        Finally
            ' sResult is still empty here, so the code is taken from the scheda-only overload and
            ' rowARModello does not change it.
            If String.IsNullOrEmpty(sResult) Then
                sResult = GetAR(rowScheda)
            End If
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Restituisce il codice relativo ad una VR in relazione alla data dei lavori.
    ''' </summary>
    Public Function GetAR(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow) As String
        Dim sResult As String = String.Empty

        Try
            ' A missing Tipo is handled as "VR2".
            Dim sTipoVR As String = If(rowScheda.IsTipoNull(), "VR2", rowScheda.Tipo.ToUpperInvariant())
            Dim sLocalizzazioneFT As String = String.Empty

            ' The localization comes from the parent FascicoloTecnico through docFTVR; if either
            ' parent is missing it stays empty and the non-EN branch is used.
            If rowScheda.docFTVRRow IsNot Nothing AndAlso rowScheda.docFTVRRow.FascicoloTecnicoRow IsNot Nothing Then
                sLocalizzazioneFT = If(rowScheda.docFTVRRow.FascicoloTecnicoRow.IsLocalizzazioneNull(), String.Empty, rowScheda.docFTVRRow.FascicoloTecnicoRow.Localizzazione.ToUpperInvariant())
            End If

            'prepara formato
            Dim sFORMATSTRING_AR As String = "AR-{0:000}"

            ' With EN, VR2 and VX2 give HZA, CR2 gives ECR and any other type RQA; otherwise CR2
            ' gives CR and any other type AR.
            If sLocalizzazioneFT = "EN" Then
                'strutture energetiche
                Select Case sTipoVR
                    Case "VR2", "VX2"
                        sFORMATSTRING_AR = "HZA-{0:000}"
                    Case "CR2"
                        sFORMATSTRING_AR = "ECR-{0:000}"
                    Case Else
                        sFORMATSTRING_AR = "RQA-{0:000}"
                End Select
            Else
                'strutture ferroviarie
                Select Case sTipoVR
                    Case "VR2", "VX2"
                        sFORMATSTRING_AR = "AR-{0:000}"
                    Case "CR2"
                        sFORMATSTRING_AR = "CR-{0:000}"
                    Case Else
                        sFORMATSTRING_AR = "AR-{0:000}"
                End Select
            End If

            'prepara il codice
            Dim iCounter As Integer = 1
            Dim rowsARModello() As cemfuDataSet.docFTVRSchedaARRow = rowScheda.GetdocFTVRSchedaARRows()

            If rowsARModello IsNot Nothing AndAlso rowsARModello.Length > 0 Then
                ' The number is the count of AR rows already linked to this scheda plus one: with
                ' two linked rows, EN and VR2 give "HZA-003". Nothing is reserved in Contatore.
                sResult = String.Format(sFORMATSTRING_AR, rowsARModello.Length + 1)
            Else
                sResult = String.Format(sFORMATSTRING_AR, iCounter)
            End If
        Catch ex As Exception
            ' Any exception, such as a Nothing scheda, gives "AR-000" whatever the localization.
            sResult = "AR-000"
        End Try

        'ritorna il codice
        Return sResult
    End Function

    Public Function Fill() As Boolean
        Dim flRes As Boolean = False

        ' With no dataset nothing is loaded and the result is False.
        If dsCEM IsNot Nothing Then
            Try
                Using tadTEM As New cemfuDataSetTableAdapters.ContatoreTableAdapter
                    tadTEM.Fill(dsCEM.Contatore)
                End Using

                flRes = True
            Catch ex As Exception

                flRes = False
            End Try
        End If

        ' Kept, so GetCounter gives no number instead of one counted from Minimo after a failed load.
        flFilled = flRes
        Return flRes
    End Function

    Public Function Update() As Boolean
        Dim flRes As Boolean = False

        If dsCEM IsNot Nothing Then
            Try
                Using tadTEM As New cemfuDataSetTableAdapters.ContatoreTableAdapter
                    ' Only added and modified rows are sent, so the rows created or incremented by
                    ' the other methods are inserted or updated, and deleted rows are not passed.
                    tadTEM.Update(dsCEM.Contatore.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                End Using

                flRes = True
            Catch ex As Exception

                flRes = False
            End Try
        End If

        Return flRes
    End Function

    ''' <summary>
    ''' An empty description lets an existing row keep its own DS, with only its time stamp renewed.
    ''' </summary>
    Protected Function proGetCounterRow(ByVal iCounterID As Integer, ByVal sCounterCI As String) As cemfuDataSet.ContatoreRow
        Return proGetCounterRow(iCounterID, sCounterCI, String.Empty)
    End Function

    Protected Function proGetCounterRow(ByVal iCounterID As Integer, ByVal sCounterCI As String, ByVal sCounterDS As String) As cemfuDataSet.ContatoreRow
        Dim rowResult As cemfuDataSet.ContatoreRow = Nothing

        If dsCEM IsNot Nothing Then
            'cerca record contatore
            rowResult = dsCEM.Contatore.FindByID(iCounterID)

            If rowResult Is Nothing Then
                'non esiste, quindi crea il contatore
                If String.IsNullOrEmpty(sCounterDS) Then
                    ' Default description for a counter created without one.
                    sCounterDS = String.Format("Contatore {0} creato in data {1:dd/MM/yyyy HH:mm:ss}", sCounterCI, Now)
                End If

                ' Every stored description begins with a bracketed time stamp and " - ", 24
                ' characters in all (21 for the bracketed stamp, 3 for the separator), which the
                ' update branch strips by that length.
                sCounterDS = String.Format("({0:dd/MM/yyyy HH:mm:ss}) - {1}", Now, sCounterDS)

                ' Cut to 255 characters, counting the stamp prefix.
                If sCounterDS.Length > 255 Then
                    sCounterDS = sCounterDS.Substring(0, 255)
                End If

                rowResult = dsCEM.Contatore.NewContatoreRow()

                rowResult.ID = iCounterID
                rowResult.CI = sCounterCI
                rowResult.DS = sCounterDS
                rowResult.SetGUIDP_SocietaNull()
                ' New counters get a six-digit mask, range 0 to 999999, SYS set and no società.
                rowResult.Maschera = "000000"
                rowResult.Minimo = 0
                rowResult.Massimo = 999999
                rowResult.SYS = True
                ' Starts at Minimo, so the first GetCounter call on a new row returns 1 formatted
                ' as "000001".
                rowResult.Valore = rowResult.Minimo

                ' The row is Added in memory only and is inserted when Update runs.
                dsCEM.Contatore.AddContatoreRow(rowResult)
            Else
                'esiste, quindi aggiornalo
                If String.IsNullOrEmpty(sCounterDS) AndAlso rowResult.IsDSNull() = False Then
                    sCounterDS = rowResult.DS
                End If

                If Not String.IsNullOrEmpty(sCounterDS) Then
                    ' A description starting with "(" and longer than 24 characters is taken to
                    ' carry a previous stamp, so its first 24 characters are replaced by the new
                    ' one.
                    If sCounterDS.StartsWith("(") AndAlso sCounterDS.Length > 24 Then
                        sCounterDS = String.Format("({0:dd/MM/yyyy HH:mm:ss}) - {1}", Now, sCounterDS.Substring(24))
                    Else
                        sCounterDS = String.Format("({0:dd/MM/yyyy HH:mm:ss}) - {1}", Now, sCounterDS)
                    End If

                    If sCounterDS.Length > 255 Then
                        sCounterDS = sCounterDS.Substring(0, 255)
                    End If

                    rowResult.DS = sCounterDS
                End If
            End If

            'assegna parametri (se assenti)
            If rowResult.IsMinimoNull Then rowResult.Minimo = 0
            If rowResult.IsValoreNull Then rowResult.Valore = rowResult.Minimo
            If rowResult.IsMassimoNull Then rowResult.Massimo = 999999
        End If

        Return rowResult
    End Function

    ''' <summary>
    ''' The result of Fill is not returned; a failed load shows up as empty numbers from GetCounter
    ''' by code, and Fill can be called again.
    ''' </summary>
    Public Sub New(ByVal sConnectionStringNEW As String, ByRef dsCEMNEW As cemfuDataSet)
        dsCEM = dsCEMNEW
        sConnectionString = sConnectionStringNEW

        Me.Fill()
    End Sub
End Class
