' Reads and writes a whole DataSet as an XML file with its schema, optionally Deflate-compressed,
' and compares a loaded file's version table with a database data set before an import. Every
' LoadFile and SaveFile overload ends in the overload that takes both a file name and a data set,
' and each stage moves OperationState, Canceled and Progress together. A typical import calls
' LoadFile to fill dsExternal, then CheckVersion, which compares the fraVersione tables, caches
' its result and loads the import configuration. Conflicts are then resolved through
' OnRequestUserFeedBack, which can remember one answer for later calls. The shared state is
' dsExternal, the cached check result, the cached child-table list with its record count, and the
' two configuration dictionaries.
#Region "Imports"

Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports System.Data
Imports System.IO
Imports System.ComponentModel

#End Region

''' <summary>
''' One object serves as transfer, exporter and importer, so the data set read by an import and the
''' data set written by an export are the same dsExternal.
''' </summary>
Public Class DataObjectCommandImpExp
    Inherits DataObjectCommand
    Implements ICommandTransfer
    Implements ICommandExporter
    Implements ICommandImporter

#Region "Class Level variables"

    ''' <summary>
    ''' User Opeartion 
    ''' </summary>
    Private iPreviousFeedBack As enUserFeedback
    ''' <summary>
    ''' If flSkipFeedBack = True Application will use iPreviousFeedBack to solve FeedBack automatically
    ''' </summary>
    Private flSkipFeedBack As Boolean
    ''' <summary>
    ''' Flag in order to avoid check per each call of Savefile
    ''' </summary>
    Private byLastCheckResult As enCheckFileVersion = enCheckFileVersion.Unknown
    ''' <summary>
    ''' If True the stream will be compressed
    ''' </summary>
    Private boCompress As Boolean = False

    '''<summary>
    ''' Check per veridiciare se sia gia stato chiamato il Dispose o meno.
    ''' </summary>
    ''' <remarks></remarks>
    Private disposedValue As Boolean = False

#End Region

#Region "Notifications"

    ''' <summary>
    ''' Raises the event only when a handler is stored under the key that matches the event name;
    ''' the OperationState setter calls this after each real change of state.
    ''' </summary>
    Protected Friend Sub OnOperationStateChanged()
        If Not Events(NameOf(OperationStateChanged)) Is Nothing Then
            RaiseEvent OperationStateChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Handlers live in the inherited keyed list Events under "OperationStateChanged" instead of a
    ''' backing delegate field; Shadows hides any event of the same name in the base class.
    ''' </summary>
    Public Shadows Custom Event OperationStateChanged As EventHandler(Of EventArgs) Implements ICommandTransfer.OperationStateChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim e As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                ' The first handler is added through Events.AddHandler; later handlers are
                ' combined into the stored multicast delegate, so they run in the order they were
                ' subscribed.
                Events.AddHandler("OperationStateChanged", value)
            Else
                Events("OperationStateChanged") = CType([Delegate].Combine(e, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim e As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                ' Removal goes through Delegate.Remove; once the last handler is gone the stored
                ' value is Nothing, so the check in OnOperationStateChanged fails and nothing is
                ' raised.
                Events.RemoveHandler("OperationStateChanged", value)
            Else
                Events("OperationStateChanged") = CType([Delegate].Remove(e, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' The delegate is read at raise time, so handlers added or removed up to that moment
            ' are honored.
            Dim o As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
            If o IsNot Nothing Then
                o.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns how an import conflict between a file record (dicExt) and a database record (dicDB)
    ''' should be solved. The event is raised only while the skip flag is False, and the handler's
    ''' answer is stored, so a handler that picks one answer and sets SkipFeedBack gets that answer
    ''' for every later conflict without being asked again.
    ''' </summary>
    Protected Friend Function OnRequestUserFeedBack(dicExt As Dictionary(Of String, Object), dicDB As Dictionary(Of String, Object)) As enUserFeedback Implements ICommandImporter.OnRequestUserFeedBack
        If Not flSkipFeedBack Then
            If Not Events(NameOf(RequestUserFeedBack)) Is Nothing Then
                ' The arguments carry the last answer and the skip flag so that a handler can show
                ' the previous choice as its default.
                Dim e As New Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs(dicExt, dicDB, iPreviousFeedBack, flSkipFeedBack)
                RaiseEvent RequestUserFeedBack(Me, e)
                ' Both values are written back even when the handler leaves them unchanged;
                ' setting SkipFeedBack True here is what stops all later events.
                iPreviousFeedBack = e.UserFeedBack
                flSkipFeedBack = e.SkipFeedBack
            End If
        End If
        ' With no handler registered this is the value set by the constructor, OverwriteIfNewer,
        ' or the last stored answer.
        Return iPreviousFeedBack
    End Function

    ''' <summary>
    ''' Stored in the same keyed list as OperationStateChanged, under the key "RequestUserFeedBack",
    ''' with the same add, remove and raise rules.
    ''' </summary>
    Public Shadows Custom Event RequestUserFeedBack As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs) Implements ICommandImporter.RequestUserFeedBack
        AddHandler(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            Dim e As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs) = CType(Events("RequestUserFeedBack"), EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            If e Is Nothing Then
                Events.AddHandler("RequestUserFeedBack", value)
            Else
                Events("RequestUserFeedBack") = CType([Delegate].Combine(e, value), EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            Dim e As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs) = CType(Events("RequestUserFeedBack"), EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            If e Is Nothing Then
                Events.RemoveHandler("RequestUserFeedBack", value)
            Else
                Events("RequestUserFeedBack") = CType([Delegate].Remove(e, value), EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs)
            Dim o As EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs) = CType(Events("RequestUserFeedBack"), EventHandler(Of Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs))
            If o IsNot Nothing Then
                o.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region "General Methods, Properties and Functions"


    ''' <summary>
    ''' This procedure takes a byte array and compress it
    ''' </summary>
    ''' <param name="byOrigine">array to compress</param>
    ''' <returns>compressed array or null</returns>
    ''' <remarks></remarks>
    Public Function Compress(ByVal byOrigine() As Byte) As Byte()

        ' Stays Nothing when any step throws, because the Catch below is empty; a Nothing input
        ' fails at byOrigine.Length and also returns Nothing.
        Dim byRitorno() As Byte = Nothing

        Try
            ' Transformo in byte l'origine compressa
            Dim compress_Count As Integer = byOrigine.Length

            Using compress_outStream As New MemoryStream
                'Uso un compressore su un qualsiasi stream
                Using compress_Zio As New System.IO.Compression.DeflateStream(compress_outStream, IO.Compression.CompressionMode.Compress, True)
                    ' The whole input is written in one call, since its length is known.
                    compress_Zio.Write(byOrigine, 0, compress_Count)
                    compress_Zio.Flush()
                    ' Closing the Deflate stream writes its final compressed block; the leaveOpen
                    ' argument True keeps the MemoryStream usable, so ToArray below returns the
                    ' complete output.
                    compress_Zio.Close()
                End Using
                'Lo strem sara cmpresso e lo trasformo in byte
                byRitorno = compress_outStream.ToArray()
                compress_outStream.Close()
            End Using
        Catch ex As Exception

        End Try

        Return byRitorno

    End Function
    ''' <summary>
    ''' This procedure decompress an array of byte
    ''' </summary>
    ''' <param name="byOrigine">array to decompress</param>
    ''' <returns>decompressed array or null</returns>
    ''' <remarks></remarks>
    Public Function DeCompress(ByVal byOrigine() As Byte) As Byte()

        ' Stays Nothing when reading the compressed data fails.
        Dim byRitorno() As Byte = Nothing

        'Uso direttamente in a memory stream direttamente dall'array byte origine
        Using decompress_outMemory As New MemoryStream(byOrigine, 0, byOrigine.Length)

            'Uso il decompressore sullo stream in memoria
            Using decompress_Zio As New System.IO.Compression.DeflateStream(decompress_outMemory, IO.Compression.CompressionMode.Decompress, True)
                ' The output goes to a growable MemoryStream because the decompressed size is not
                ' known in advance.
                Using decompress_ToBytes As New MemoryStream
                    Dim decompress_Count As Integer = 1
                    ' Reads in chunks of 10000 bytes until Read returns 0; 25000 decompressed
                    ' bytes could come back as 10000, 10000 and 5000, then 0, which ends the loop.
                    Dim decompress_lenChunck As Integer = 10000
                    Dim decompress_chunk(decompress_lenChunck - 1) As Byte
                    ' Read errors are swallowed and Nothing is returned. Corrupt input gives
                    ' Nothing, not an exception. A Nothing input throws before this Try.
                    Try
                        'Leggo blocchi di bytes fino alla fine 
                        decompress_Count = decompress_Zio.Read(decompress_chunk, 0, decompress_lenChunck)
                        Do While decompress_Count > 0
                            decompress_ToBytes.Write(decompress_chunk, 0, decompress_Count)
                            decompress_Count = decompress_Zio.Read(decompress_chunk, 0, decompress_lenChunck)
                        Loop
                        'Trsaformo in byte l'array decompresso
                        byRitorno = decompress_ToBytes.ToArray()
                    Catch ex As Exception
                    Finally
                        decompress_Zio.Flush()
                        decompress_Zio.Close()
                    End Try
                End Using
            End Using
        End Using

        Return byRitorno
    End Function

    ''' <summary>
    ''' Setting True moves OperationState to Aborted, which raises OperationStateChanged; setting
    ''' False leaves the state as it is. No loop forms, because the OperationState setter writes
    ''' MyBase.Canceled and not this property.
    ''' </summary>
    Public Overrides Property Canceled As Boolean
        Get
            Return MyBase.Canceled
        End Get
        Set(value As Boolean)
            MyBase.Canceled = value
            If MyBase.Canceled Then OperationState = enImpExpOperationState.Aborted
        End Set
    End Property

    ''' <summary>
    ''' Holds the result of the last CheckVersion so that later calls return it without comparing
    ''' again; it goes back to Unknown only when isLoaded is set to False.
    ''' </summary>
    Public Property LastCheckResult As enCheckFileVersion
        Get
            Return byLastCheckResult
        End Get
        Protected Set(value As enCheckFileVersion)
            If value <> byLastCheckResult Then byLastCheckResult = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the format for both SaveFile and LoadFile, so it must match how the file being read
    ''' was written.
    ''' </summary>
    Public Property isCompress As Boolean
        Get
            Return boCompress
        End Get
        Set(value As Boolean)
            boCompress = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the import configuration from the UtenteConfigurazione table of dsExternal. It
    ''' returns Nothing when the table, any of its four needed columns or any usable row is missing,
    ''' and also on any exception.
    ''' </summary>
    Protected Overridable Function proGetImportConfigFromExternal() As Dictionary(Of String, String)
        Dim dicRitorno As Dictionary(Of String, String) = Nothing

        Try
            If dsExternal IsNot Nothing AndAlso dsExternal.Tables.Contains("UtenteConfigurazione") AndAlso dsExternal.Tables("UtenteConfigurazione").Rows.Count > 0 Then
                Dim tbConfig As DataTable = dsExternal.Tables("UtenteConfigurazione")
                If tbConfig.Columns.Contains("Dato") AndAlso tbConfig.Columns.Contains("Valore") AndAlso tbConfig.Columns.Contains("GUIDP_Utente") AndAlso tbConfig.Columns.Contains("ID") Then
                    ' Only rows whose GUIDP_Utente is null are used, in ascending ID order, so for
                    ' a repeated Dato the row with the higher ID wins: ID 3 with Dato "x" and
                    ' Valore "1", then ID 7 with "x" and "2", gives x = "2".
                    Dim rows As DataRow() = tbConfig.Select(" GUIDP_Utente is null ", " ID ASC ")
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        Dim sKey As String
                        Dim sValue As String
                        For Each row As DataRow In rows
                            sKey = If(row.IsNull("Dato"), String.Empty, row("Dato").ToString)
                            sValue = If(row.IsNull("Valore"), String.Empty, row("Valore").ToString)
                            ' Rows with an empty key or an empty value are skipped; the dictionary
                            ' is created only when a first pair qualifies.
                            If Not String.IsNullOrEmpty(sKey) AndAlso Not String.IsNullOrEmpty(sValue) Then
                                If dicRitorno Is Nothing Then
                                    dicRitorno = New Dictionary(Of String, String) From {{sKey, sValue}}
                                ElseIf dicRitorno.ContainsKey(sKey) Then
                                    dicRitorno.Item(sKey) = sValue
                                Else
                                    dicRitorno.Add(sKey, sValue)
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            dicRitorno = Nothing
        End Try

        Return dicRitorno
    End Function

    ''' <summary>
    ''' This Sub is overriden in order to implements the Disponse Pattern
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The flag keeps the data set from being disposed twice, while the base Dispose below runs
        ' on every call.
        If Not disposedValue Then

            If disposing Then
                ' il codice qui liberail contenuto dello stato gestito (oggetti gestiti).
                If lisExternalChildTables IsNot Nothing Then
                    ' The list is cleared and dropped, so ExternalChildTables would build it again
                    ' from dsExternal if that were set again.
                    lisExternalChildTables.Clear()
                End If
                If dsExternal IsNot Nothing Then
                    dsExternal.Dispose()
                End If
            End If

            ' imposta grandi campi su null
            lisExternalChildTables = Nothing
            dsExternal = Nothing
        End If
        disposedValue = True
        ' Called outside the guard, so the base class handles its own repeated calls.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Names a temporary file: priGetDefaultFileName("TMP", "XML") gives "TMP-" plus the time stamp
    ''' and "-400.XML", which already ends with "XML", so the next overload does not add the
    ''' extension again.
    ''' </summary>
    Private Function priAddFile(ByVal sEstensione As String) As String
        Dim sFile As String = priGetDefaultFileName("TMP", sEstensione)
        Return priAddFile(sFile, sEstensione, False)
    End Function
    ''' <summary>
    ''' Returns the full path of a free file name in the temp folder, and through ByRef sFileName
    ''' the bare name finally chosen; an empty string means failure.
    ''' </summary>
    Private Function priAddFile(ByRef sFileName As String, ByVal sEstensione As String, ByVal boFileCreate As Boolean) As String
        Dim sRitorno As String = String.Empty

        Try
            ' Controllo che il nome del file non abbia già l'estensione. se la ha non la aggiungo ( non dovrebbe succedere mai )
            If Not sFileName.EndsWith(sEstensione) Then
                ' Controllo che l'estendione aggiunta abbia  il punto iniziale.
                If sEstensione.StartsWith(".") Then
                    ' La aggiungo cosi comè
                    sFileName &= sEstensione
                Else
                    ' La aggiungo con il punto iniziale
                    sFileName &= "." & sEstensione
                End If
            End If
            ' Controllo che il file denominato Come il file config non esista già
            Dim sTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
            ' The path is joined with a backslash, the Windows separator.
            sRitorno = sTemp & "\" & sFileName
            Dim iConta As Integer = 0
            ' While the name is taken, the loop waits 100 ms so the time stamp can move on, then
            ' tries a name whose prefix is the counter, "000", "001" and so on. After 999 the
            ' counter starts again at 0, and the loop ends only when a free name is found.
            Do While File.Exists(sRitorno)
                ' Sleep per evitare sovrapposizioni di tempo
                System.Threading.Thread.Sleep(100)
                sFileName = priGetDefaultFileName(iConta.ToString("000"), sEstensione)
                ' Comunque controllo come prima che il file non sia già presente
                sRitorno = sTemp & "\" & sFileName
                ' controllo che il conta non sia arrivato a 1000 in quel casa uso forzatamente iConta = 0
                iConta += 1
                If iConta = 1000 Then iConta = 0
            Loop
            If boFileCreate Then
                ' The empty file is created and closed at once, which reserves the name on disk;
                ' the short overload passes False and creates nothing.
                File.Create(sRitorno).Close()
            End If
        Catch ex As Exception
            ' Any failure, including a Nothing name or extension, returns the empty string.
            sRitorno = String.Empty
        End Try

        Return sRitorno
    End Function

    ''' <summary>
    ''' Builds product-yyyyMMdd-HHmmss-400.extension from the local clock. At 9:05:07 with product
    ''' "TMP" and extension "XML" the tail is "-090507-400.XML", and each month, day, hour, minute
    ''' and second is padded to two digits.
    ''' </summary>
    Private Function priGetDefaultFileName(Optional ByVal sProdotto As String = "CEM", Optional ByVal sEstensione As String = "BAK") As String
        ' An empty product becomes "AUTO" and an empty extension "BAK"; a given extension is
        ' trimmed, and a dot is added only if it does not start with one.
        If sProdotto = String.Empty Then sProdotto = "AUTO"
        If sEstensione = String.Empty Then
            sEstensione = "BAK"
        Else
            sEstensione = sEstensione.Trim
        End If

        'cem-20121024-075222-400.bak
        ' Creo il nome file
        Dim sRitorno As String = sProdotto & "-"
        ' With evaluates Now once, so every part of the stamp comes from the same instant and
        ' cannot mix values from both sides of a second change.
        With Now
            sRitorno &= .Year.ToString("0000")
            sRitorno &= .Month.ToString("00")
            sRitorno &= .Day.ToString("00")
            sRitorno &= "-"
            sRitorno &= .Hour.ToString("00")
            sRitorno &= .Minute.ToString("00")
            sRitorno &= .Second.ToString("00")
        End With
        sRitorno &= "-400"
        If Not String.IsNullOrEmpty(sEstensione) Then
            If sEstensione.StartsWith(".") Then
                sRitorno &= sEstensione
            Else
                sRitorno &= "." & sEstensione
            End If
        End If
        Return sRitorno
    End Function

    Public Sub New(ByVal sNameNEW As String)
        ' Chains to the full constructor with no key value and no child tables.
        Me.New(sNameNEW, Nothing)
    End Sub

    Public Sub New(ByVal sNameNEW As String, ByVal objKeyValueNEW As Object, ByVal ParamArray sChildTablesNEW() As String)
        ' The base class receives the name, the key value and the child table names.
        MyBase.New(sNameNEW, objKeyValueNEW, sChildTablesNEW)
        dsext = Nothing
        ' Until a handler answers, conflicts are reported as OverwriteIfNewer.
        iPreviousFeedBack = enUserFeedback.OverwriteIfNewer
        flSkipFeedBack = False
        ' Goes through the property, so the usual state side effects, progress and event, apply.
        OperationState = enImpExpOperationState.SubNew
    End Sub

#End Region

#Region "Saving/Loading Methods, Properties and Functions"

    ''' <summary>
    ''' Each change of state also sets Canceled and Progress.GlobalProgress and raises
    ''' OperationStateChanged.
    ''' </summary>
    Public Property OperationState As enImpExpOperationState Implements ICommandTransfer.OperationState
        Get
            Return iOperationState
        End Get
        Set(ByVal value As enImpExpOperationState)
            ' Assigning the current value again does nothing: no event is raised and progress is
            ' left as it is.
            If value <> iOperationState Then
                iOperationState = value
                ' Se lo stato è stato portato a Canceled setto l'operazione come cancellata
                If iOperationState = enImpExpOperationState.Aborted Then
                    ' Aborted and Canceled are kept equal: Aborted sets MyBase.Canceled, and any
                    ' other state clears it.
                    If Not MyBase.Canceled Then MyBase.Canceled = True
                Else
                    If MyBase.Canceled Then MyBase.Canceled = False
                End If
                ' Only Completed sets progress to 100; every other state resets it to 0, which is
                ' why SaveFile, LoadFile and CheckVersion set GlobalProgress to 100 directly when
                ' they succeed.
                If iOperationState = enImpExpOperationState.Completed Then
                    Progress.GlobalProgress = 100
                Else
                    Progress.GlobalProgress = 0
                End If
                OnOperationStateChanged()
            End If
        End Set
    End Property
    Private iOperationState As enImpExpOperationState

    ''' <summary>
    ''' Dataset prodotto dall'ultimo SaveFile
    ''' </summary>
    Public Property dsExternal As DataSet Implements ICommandTransfer.dsExternal
        Get
            Return dsext
        End Get
        Set(ByVal value As DataSet)
            ' Replacing the data set does not touch lisExternalChildTables, ExternalRecordCount or
            ' LastCheckResult.
            dsext = value
        End Set
    End Property
    Private dsext As DataSet

    ''' <summary>
    ''' Nome del file
    ''' </summary>
    Public Property FileName As String Implements ICommandTransfer.FileName
        Get
            Return sFileName
        End Get
        Set(ByVal value As String)
            sFileName = value
        End Set
    End Property
    Private sFileName As String = String.Empty

    ''' <summary>
    ''' While True, SaveFile returns True without writing, so a caller can make several changes and
    ''' write them once.
    ''' </summary>
    Public Property SuspendWriting As Boolean Implements ICommandExporter.SuspendWriting
        Get
            Return boSuspendWriting
        End Get
        Set(ByVal value As Boolean)
            If boSuspendWriting <> value Then
                boSuspendWriting = value
                ' Turning suspension off saves at once to FileName from dsExternal; the result is
                ' discarded, so a failure shows only as OperationState Aborted and LastException.
                If Not boSuspendWriting Then SaveFile()
            End If
        End Set
    End Property
    Private boSuspendWriting As Boolean = False

    Public ReadOnly Property OneByOne As Boolean Implements ICommandExporter.OneByOne
        Get
            ' The exporter always writes the whole data set in one file.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key "*" returns every key joined by commas, so with keys "A" and "B" it gives "A,B"; an
    ''' unknown key, or no dictionary yet, gives an empty string.
    ''' </summary>
    Public Property ExportConfig(ByVal sKey As String) As String Implements ICommandExporter.ExportConfig
        Get
            Dim sRitorno As String = String.Empty
            If dicExportConfig IsNot Nothing AndAlso dicExportConfig.Count > 0 Then
                If sKey = "*" Then
                    For Each objKey As String In dicExportConfig.Keys
                        If Not String.IsNullOrEmpty(sRitorno) Then
                            sRitorno &= "," & objKey
                        Else
                            sRitorno = objKey
                        End If
                    Next
                ElseIf Not dicExportConfig.TryGetValue(sKey, sRitorno) Then
                    sRitorno = String.Empty
                End If
            End If
            Return sRitorno
        End Get
        Set(ByVal value As String)
            ' Empty keys and "*" are ignored when setting, since "*" is reserved for listing the
            ' keys.
            If Not String.IsNullOrEmpty(sKey) AndAlso sKey <> "*" Then
                ' The dictionary is created on the first valid set, so reading before any set
                ' returns empty strings.
                If dicExportConfig Is Nothing Then dicExportConfig = New Dictionary(Of String, String)(10)

                If Not dicExportConfig.ContainsKey(sKey) Then
                    dicExportConfig.Add(sKey, value)
                Else
                    dicExportConfig.Item(sKey) = value
                End If
            End If
        End Set
    End Property
    Private dicExportConfig As Dictionary(Of String, String) = Nothing

    Public Function SaveFile() As Boolean Implements ICommandExporter.SaveFile
        ' Every SaveFile overload ends in the overload that takes a file name and a data set; this
        ' one uses FileName and dsExternal.
        Return SaveFile(FileName, dsExternal)
    End Function
    Public Function SaveFile(ByVal sDestinationFileName As String) As Boolean Implements ICommandExporter.SaveFile
        Return SaveFile(sDestinationFileName, dsExternal)
    End Function
    Public Function SaveFile(ByVal sDestinationFileName As String, ByRef dsDestination As DataSet) As Boolean Implements ICommandExporter.SaveFile
        Dim boRitorno As Boolean = False
        Try
            ' Controllo che il DataTable esista
            If (dsDestination IsNot Nothing) And Not SuspendWriting Then
                ' Moving to ProcessingFile also resets GlobalProgress to 0 and clears Canceled.
                OperationState = enImpExpOperationState.ProcessingFile

                If Not isCompress Then
                    ' versione senza compressione
                    dsDestination.WriteXml(sDestinationFileName, XmlWriteMode.WriteSchema)
                Else
                    Dim byStream() As Byte
                    ' Estraggo il dataset come stream Xml e lo trasformo in array di byte
                    Using outStream As New MemoryStream
                        ' WriteSchema puts the schema into the XML, so LoadFile's ReadXml can
                        ' rebuild the tables with their columns and types.
                        dsDestination.WriteXml(outStream, XmlWriteMode.WriteSchema)
                        byStream = outStream.ToArray()
                        outStream.Close()
                    End Using

                    ' Se richiesta copressione lo faccio prima di scrivere il file e libero la memoria
                    If isCompress Then byStream = Compress(byStream)

                    ' Scrivo il file di destinazione
                    Using wrFile As New FileStream(sDestinationFileName, FileMode.Create, FileAccess.Write)
                        ' If Compress returned Nothing, byStream.Length throws here, and the Catch
                        ' below turns that into False and Aborted.
                        wrFile.Write(byStream, 0, byStream.Length)
                        wrFile.Flush()
                        wrFile.Close()
                    End Using
                End If
            End If
            ' Also reached when nothing was written because of the check above.
            boRitorno = True
        Catch ex As Exception
            LastException = ex
            ' The exception is kept in LastException rather than thrown, so callers must test the
            ' returned value.
            boRitorno = False
        Finally
            If Not boRitorno Then
                OperationState = enImpExpOperationState.Aborted
            Else
                ' On success only progress changes; OperationState stays ProcessingFile or
                ' whatever state it already had.
                Progress.GlobalProgress = 100
            End If
        End Try
        Return boRitorno
    End Function
    Public Function SaveFile(ByRef dsDestination As DataSet) As Boolean Implements ICommandExporter.SaveFile
        Return SaveFile(FileName, dsDestination)
    End Function
    Public Function SaveFile(ByRef row As DataRow) As Boolean Implements ICommandExporter.SaveFile
        ' The row's table's DataSet becomes dsExternal and is written to FileName; a table that
        ' belongs to no DataSet gives Nothing, and then nothing is written.
        dsExternal = row.Table.DataSet
        Return SaveFile()
    End Function

    Public Property IsSimulation As Boolean Implements ICommandImporter.IsSimulation
        Get
            Return boSimulation
        End Get
        Set(value As Boolean)
            boSimulation = value
        End Set
    End Property
    Private boSimulation As Boolean = False

    Public Property IgnoreSYSField As Boolean
        Get
            ' Set True by CheckVersion, or through the import configuration key that ends in
            ' IgnoreSYSField.
            Return boIgnoreSYSField
        End Get
        Protected Set(value As Boolean)
            boIgnoreSYSField = value
        End Set
    End Property
    Private boIgnoreSYSField As Boolean = False

    Public ReadOnly Property ExternalChildTables As IList(Of String) Implements ICommandImporter.ExternalChildTables
        Get
            ' The list is built only once, on the first read with dsExternal set, and it is reused
            ' until Dispose drops it.
            If dsExternal IsNot Nothing AndAlso lisExternalChildTables Is Nothing Then
                ' These tables are left out even when they hold rows, so neither the list nor
                ' ExternalRecordCount includes them.
                Dim lisToSkip As List(Of String) = New List(Of String) From {"fraVersione", "Statistiche", "MacchinaProgettoView"}
                lisExternalChildTables = New List(Of String)(dsExternal.Tables.Count)
                lisExternalChildTables.Clear()
                ' Reset before summing, so the count covers only the tables added to the list.
                ExternalRecordCount = 0
                For Each dtCurrent As DataTable In dsExternal.Tables
                    ' Empty tables are left out, so a table with no rows is never listed.
                    If dtCurrent.Rows.Count > 0 Then
                        If Not lisToSkip.Contains(dtCurrent.TableName) Then
                            lisExternalChildTables.Add(dtCurrent.TableName)
                            ExternalRecordCount += dtCurrent.Rows.Count
                        End If
                    End If
                Next
            End If
            ' Returns Nothing while dsExternal is Nothing and no list has been built yet.
            Return lisExternalChildTables
        End Get
    End Property
    Private lisExternalChildTables As List(Of String) = Nothing

    Public Property ExternalRecordCount As Integer
        Get
            ' The starting value Integer.MinValue makes the first read build the child table list,
            ' which fills the count as a side effect; the count stays at that starting value as
            ' long as dsExternal is Nothing.
            If iExternalRecordCount < 0 Then Dim lisChildern = CType(ExternalChildTables, List(Of String))
            Return iExternalRecordCount
        End Get
        Protected Set(value As Integer)
            iExternalRecordCount = value
        End Set
    End Property
    Private iExternalRecordCount As Integer = Integer.MinValue

    Public Property ImportConfig(ByVal sKey As String) As String Implements ICommandImporter.ImportConfig
        Get
            Dim sRitorno As String = String.Empty

            ' The configuration is loaded lazily from dsExternal; because that load returns
            ' Nothing when nothing qualifies, each later read tries again.
            If dicImportConfig Is Nothing Then dicImportConfig = proGetImportConfigFromExternal()
            If dicImportConfig IsNot Nothing AndAlso dicImportConfig.Count > 0 Then
                ' Same "*" rule as ExportConfig: all keys joined by commas.
                If sKey = "*" Then
                    For Each objKey As String In dicImportConfig.Keys
                        If Not String.IsNullOrEmpty(sRitorno) Then
                            sRitorno &= "," & objKey
                        Else
                            sRitorno = objKey
                        End If
                    Next
                ElseIf Not dicImportConfig.TryGetValue(sKey, sRitorno) Then
                    sRitorno = String.Empty
                End If
            End If
            Return sRitorno
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(sKey) AndAlso sKey <> "*" Then
                If dicImportConfig Is Nothing Then dicImportConfig = New Dictionary(Of String, String)(10)
                ' The IgnoreSYSField key becomes True only for the value "ALL" and False for any
                ' other value, and the pair is stored as well.
                If sKey = "CEM464.import:config.IgnoreSYSField" Then IgnoreSYSField = value = "ALL"

                If Not dicImportConfig.ContainsKey(sKey) Then
                    dicImportConfig.Add(sKey, value)
                Else
                    dicImportConfig.Item(sKey) = value
                End If
            End If
        End Set
    End Property
    Private dicImportConfig As Dictionary(Of String, String) = Nothing

    Public Function LoadFile() As Boolean Implements ICommandImporter.LoadFile
        ' Every LoadFile overload ends in the overload that takes a file name and a data set; this
        ' one uses FileName and dsExternal.
        Return LoadFile(FileName, dsExternal)
    End Function

    Public Function LoadFile(ByVal sSourceFileName As String) As Boolean Implements ICommandImporter.LoadFile
        Return LoadFile(sSourceFileName, dsExternal)
    End Function
    Public Function LoadFile(ByRef dsSource As DataSet) As Boolean Implements ICommandImporter.LoadFile
        Return LoadFile(FileName, dsSource)
    End Function
    Public Function LoadFile(ByVal sSourceFileName As String, ByRef dsSource As DataSet) As Boolean Implements ICommandImporter.LoadFile
        Dim boRitorno As Boolean = False
        Try
            OperationState = enImpExpOperationState.ProcessingFile
            ' dsSource is ByRef, so the new DataSet reaches the caller; when the argument is the
            ' dsExternal property, Visual Basic writes the new set back to it.
            If dsSource Is Nothing Then dsSource = New DataSet
            If Not isCompress Then
                ' ReadXml adds the file's content to the given data set instead of replacing it.
                dsSource.ReadXml(sSourceFileName)
            Else
                ' Builds a free temp name ending in ".XML"; the file itself is created by the
                ' FileStream below.
                Dim FileNameTemp As String = priAddFile("XML")
                ' Stiamo ignorando i prossimi eventi di cambiamento di stato
                Progress.GlobalProgress = 0

                Dim decompress_Count As Integer = 1
                Dim decompress_lenChunck As Integer = 100000
                Dim decompress_chunk(decompress_lenChunck - 1) As Byte
                ' Data flows from the compressed file through the Deflate stream into the temp
                ' file, in chunks of 100000 bytes.
                Using streamread As New FileStream(sSourceFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using decompress_Zio As New System.IO.Compression.DeflateStream(streamread, IO.Compression.CompressionMode.Decompress, True)
                        Using decompress_ToDisk As New FileStream(FileNameTemp, FileMode.Create, FileAccess.Write, FileShare.Read)
                            Dim dblPosition As Integer
                            ' The compressed file's length is the base for the percentage below.
                            Dim lngLength As Long = decompress_Zio.BaseStream.Length
                            Try
                                ' Uso uno stream per salvare i dati decompressi in temporaneo
                                decompress_Count = decompress_Zio.Read(decompress_chunk, 0, decompress_lenChunck)
                                Do While decompress_Count > 0
                                    decompress_ToDisk.Write(decompress_chunk, 0, decompress_Count)
                                    decompress_Count = decompress_Zio.Read(decompress_chunk, 0, decompress_lenChunck)
                                    ' Progress counts compressed bytes read: at position 250000 of
                                    ' 1000000 this gives 25. The value is held between 0 and 100
                                    ' so that CByte stays in range.
                                    dblPosition = CInt((decompress_Zio.BaseStream.Position * 100) \ lngLength)
                                    If dblPosition < 0 Then dblPosition = 0
                                    If dblPosition > 100 Then dblPosition = 100
                                    Progress.GlobalProgress = CByte(dblPosition)
                                Loop
                            Catch ex As Exception
                            Finally
                                ' Errors while decompressing are swallowed; the temp file keeps
                                ' what was written before the error, and ReadXml below reads it.
                                decompress_Zio.Flush()
                                decompress_Zio.Close()
                                decompress_ToDisk.Flush()
                                decompress_ToDisk.Close()
                                streamread.Close()
                            End Try
                        End Using
                    End Using
                End Using
                ' Carico il file di temporaneo appena salvato
                If File.Exists(FileNameTemp) Then
                    ' The temp file is deleted only after ReadXml succeeds; if ReadXml throws, the
                    ' Delete is not reached.
                    dsSource.ReadXml(FileNameTemp)
                    ' Elimino il file temporaneo creato
                    File.Delete(FileNameTemp)
                End If
            End If
            ' AcceptChanges marks every loaded row Unchanged, so later change tracking sees only
            ' edits made after loading.
            dsSource.AcceptChanges()
            boRitorno = True
            ' boLoaded is set only on success, and it keeps LastCheckResult alive until it is
            ' cleared.
            boLoaded = True
        Catch ex As Exception
            LastException = ex
            boRitorno = False
        Finally
            If Not boRitorno Then
                ' On failure the state becomes Aborted, which also sets Canceled; the exception is
                ' kept in LastException.
                OperationState = enImpExpOperationState.Aborted
            Else
                Progress.GlobalProgress = 100
            End If
        End Try
        Return boRitorno
    End Function

    ''' <summary>
    ''' True once LoadFile has read the file. 005's collection import clears it before it loads
    ''' another file: the version check cached for the file read before is then dropped too.
    ''' </summary>
    Public Property isLoaded As Boolean
        Get
            Return boLoaded
        End Get
        Set(value As Boolean)
            boLoaded = value
            If Not value Then LastCheckResult = enCheckFileVersion.Unknown
        End Set
    End Property
    Private boLoaded As Boolean

    ''' <summary>
    ''' The version check as a yes or no (005's collection import): True for every result that
    ''' the other imports accept, those below Unknown.
    ''' </summary>
    Public Function CheckVersion(dsDB As DataSet) As Boolean
        Dim sDetails As String = String.Empty
        Return CheckVersion(dsDB, sDetails) < enCheckFileVersion.Unknown
    End Function

    ''' <summary>
    ''' Compares the fraVersione rows of dsExternal with those of dsDB, matched by ID. sDetails is
    ''' read as the product that is accepted and written back as the list of versions missing from
    ''' the database. The result is cached in LastCheckResult, and Aborted is set for
    ''' NotCompatibleVersion or any higher value.
    ''' </summary>
    Public Function CheckVersion(dsDB As DataSet, ByRef sDetails As String) As enCheckFileVersion Implements ICommandImporter.CheckVersion
        Dim byRitorno As enCheckFileVersion = enCheckFileVersion.Unknown

        Try
            ' A cached result is returned without comparing again.
            If LastCheckResult = enCheckFileVersion.Unknown Then
                OperationState = enImpExpOperationState.CheckFile
                ' A missing data set on either side gives NotCompatibleVersion; And evaluates both
                ' sides.
                If dsExternal IsNot Nothing And dsDB IsNot Nothing Then
                    ' Either side without a fraVersione table is not compatible.
                    If dsExternal.Tables.Contains("fraVersione") AndAlso dsDB.Tables.Contains("fraVersione") Then
                        Dim dtVerExt As DataTable = dsExternal.Tables("fraVersione")
                        Dim dtVerDb As DataTable = dsDB.Tables("fraVersione")
                        Dim iCurrentRow As Integer = 0
                        Dim sCI As String
                        Dim sDettagli As String = String.Empty
                        ' Rows.Find needs a primary key on the database table; without one it
                        ' throws, and the Catch turns that into NotCompatibleVersion.
                        For Each rowCurrent As DataRow In dtVerExt.Rows
                            'Determino se esiste tra Database
                            Dim rowVerDB As DataRow = dtVerDb.Rows.Find(rowCurrent("ID"))
                            ' Determino il Prodotto se esile ed è valorizzato, al fine di considerare lo stesso prodotto
                            Dim sProdotto = If(rowCurrent.IsNull("Prodotto"), String.Empty, rowCurrent("Prodotto").ToString)
                            ' Determino la prima riga per verificare se le colonne principali di sistema sono presenti.
                            If iCurrentRow = 0 AndAlso rowCurrent.IsNull("dtCreazione") Then
                                IgnoreSYSField = True
                            End If
                            ' For a row present in both sets, a different product in the file is
                            ' accepted only when it equals sDetails or starts with it; otherwise
                            ' the loop stops at once with NotCompatibleVersion.
                            If rowVerDB IsNot Nothing Then
                                ' Se esiste verifico che non ci siano prodotti differenti che vanno a sovrascrivere
                                If Not String.IsNullOrEmpty(sProdotto) AndAlso sProdotto <> rowVerDB("Prodotto") Then
                                    If Not String.IsNullOrEmpty(sDetails) Then
                                        ' Se il prodotto è uguale a quello passato lascio proseguire con le seguenti parti
                                        If sProdotto = sDetails OrElse sProdotto.StartsWith(sDetails) Then
                                            ' Prodotto uguale , vado avanti, come se fosse quello corrente Nulla ho file con stesso 
                                        Else
                                            byRitorno = enCheckFileVersion.NotCompatibleVersion
                                            Exit For
                                        End If
                                    Else
                                        byRitorno = enCheckFileVersion.NotCompatibleVersion
                                        Exit For
                                    End If
                                End If
                            Else
                                ' A row that the database lacks makes the file newer and adds a
                                ' detail line when CI is set: Primario 2, Secondario 1, Revisione
                                ' 4 with CI "ABC" adds " 2.1.4 - ABC" and a line break.
                                sCI = If(rowCurrent.IsNull("CI"), String.Empty, rowCurrent("CI").ToString.Trim)
                                If Not String.IsNullOrEmpty(sCI) Then sDettagli = $"{sDettagli} {rowCurrent("Primario").ToString}.{rowCurrent("Secondario").ToString}.{rowCurrent("Revisione").ToString} - {sCI}{System.Environment.NewLine}"
                                ' The loop goes on, so a later row with a different product can
                                ' still turn the result into NotCompatibleVersion.
                                byRitorno = enCheckFileVersion.NextVersion
                            End If
                        Next
                        ' sDetails is replaced only when detail lines were collected; otherwise it
                        ' keeps the product value passed in.
                        If Not String.IsNullOrEmpty(sDettagli) Then sDetails = sDettagli
                        If byRitorno = enCheckFileVersion.Unknown Then
                            ' When every file row is in the database, a file with fewer rows is
                            ' older, and an equal or larger count counts as the same version.
                            If dtVerExt.Rows.Count < dtVerDb.Rows.Count Then
                                byRitorno = enCheckFileVersion.PreviousVersion
                            Else
                                byRitorno = enCheckFileVersion.SameVersion
                            End If
                        End If
                        ' Only for an acceptable result is the configuration reloaded from the
                        ' file and are Progress.ItemCurrent and ItemCount prepared from
                        ' ExternalRecordCount for the import.
                        If byRitorno < enCheckFileVersion.NotCompatibleVersion Then
                            ' Determino la configurazione dell'importazione
                            dicImportConfig = proGetImportConfigFromExternal()
                            ' OrElse keeps True set earlier by the dtCreazione check, so the
                            ' configuration can add IgnoreSYSField but never remove it.
                            IgnoreSYSField = IgnoreSYSField OrElse (ImportConfig("CEM464.import:config.IgnoreSYSField") = "ALL")
                            Progress.ItemCurrent = 0
                            Progress.ItemCount = ExternalRecordCount
                        End If
                    Else
                        byRitorno = enCheckFileVersion.NotCompatibleVersion
                    End If
                Else
                    byRitorno = enCheckFileVersion.NotCompatibleVersion
                End If
            Else
                byRitorno = LastCheckResult
            End If
        Catch ex As Exception
            LastException = ex
            ' Any exception counts as not compatible and is kept in LastException.
            byRitorno = enCheckFileVersion.NotCompatibleVersion
        Finally
            ' This also runs for a cached result, so a stored incompatible result sets Aborted
            ' again on every call.
            If byRitorno >= enCheckFileVersion.NotCompatibleVersion Then
                OperationState = enImpExpOperationState.Aborted
            Else
                Progress.GlobalProgress = 100
            End If
            ' Stored here so that the next call returns this result without comparing again.
            LastCheckResult = byRitorno
        End Try
        Return byRitorno
    End Function

#End Region

End Class
