' Manages a product licence key kept as an encrypted XML DataTable: it loads and saves the key
' file, creates local, demo and server keys, checks activation codes against a code derived from
' the key's access code, and reports the start, expiry and remaining time of the subscription.
' InitCodiciProdotto must run first, because it sets the key file path, the support flags and the
' local product-code list. A load is then followed by TrovaChiave to select a row, or NuovaChiave
' creates and selects one; CheckChiave, RegistraChiave or EstendiPeriodo work on that row, and
' SaveFileChiavi persists it. Every WA property reads or writes the row at iIndiceChiave and falls
' back to a default when it is -1. The trial start date is also mirrored in the current user's
' registry, so it survives a deleted or replaced key file; most failures are caught and appended
' to LastError instead of being thrown.
Imports System.Security.Cryptography.X509Certificates
Imports Jallavik.Framework.Core
Imports System.Text
Imports Microsoft.Win32
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.Wasabi
    Public Class clWasabi

#Region "Inizializzazione"

        ''' <summary>
        ''' Builds the cipher for the local key file with the 1.0.0 key pair and an empty key table;
        ''' file paths, support flags and product lists stay unset until InitCodiciProdotto runs.
        ''' </summary>
        Public Sub New()
            desEngine = New clTripleDES(priGetKey("1.0.0"), priGetIV("1.0.0"))
            tableChiavi = New System.Data.DataTable("fraChiave")

            ' Column names must match the element names in the XML written by SaveFileChiavi and
            ' SaveFileChiaviServer, because ReadXml fills rows by name; every property below reads
            ' these exact names.
            With tableChiavi.Columns
                .Add("Nominativo", GetType(String))
                .Add("RagioneSociale", GetType(String))
                .Add("CodiceCliente", GetType(String))
                .Add("MAC", GetType(String))
                .Add("Seriale", GetType(String))
                .Add("CodiceProdotto", GetType(String))
                .Add("CodiceAccesso", GetType(String))
                .Add("CodiceWasabi", GetType(String))
                .Add("VersioneWasabi", GetType(String))
                .Add("Tentativi", GetType(Integer))
                .Add("DataCreazione", GetType(DateTime))
                .Add("DataAbbInizio", GetType(DateTime))
                .Add("DataAbbScadenza", GetType(DateTime))
                .Add("Demo", GetType(Boolean))
                .Add("GiorniRestanti", GetType(Integer))
            End With

        End Sub

#End Region

#Region "Private Member"
        'Risorse generali
        Private tableChiavi As System.Data.DataTable
        ''' <summary>
        ''' Position of the current key row in tableChiavi; -1 means no row is selected. TrovaChiave
        ''' and NuovaChiave set it, and every WA property and check method tests it before touching
        ''' a row.
        ''' </summary>
        Private iIndiceChiave As Integer = -1
        ''' <summary>
        ''' Nothing means the MAC has not been read yet; PCMAC fills it on first access and reuses
        ''' it afterwards.
        ''' </summary>
        Private sPCMAC As String = Nothing
        Private sPCSeriale As String = Nothing
        ''' <summary>
        ''' Substitution table for priCreateWasabiREAL: the row is picked by the value of an input
        ''' hex digit (16 rows for 0–F), the column by how many hex digits came before it (32
        ''' columns, enough for the 32 hex digits of a full GUID).
        ''' </summary>
        Private sCifre(,) As String = _
        {{"5", "3", "1", "F", "B", "9", "A", "1", "8", "1", "2", "C", "4", "7", "D", "E", "1", "6", "F", "5", "2", "3", "B", "8", "1", "9", "5", "C", "A", "7", "0", "0"}, _
         {"2", "F", "0", "C", "7", "3", "9", "0", "5", "8", "4", "6", "2", "D", "9", "A", "7", "3", "B", "8", "4", "F", "6", "9", "0", "3", "7", "A", "2", "5", "1", "1"}, _
         {"1", "0", "9", "5", "F", "C", "7", "4", "1", "7", "D", "9", "1", "4", "B", "6", "3", "5", "E", "4", "8", "3", "C", "3", "6", "0", "A", "9", "1", "4", "2", "2"}, _
         {"F", "B", "2", "0", "5", "2", "1", "7", "4", "6", "1", "B", "D", "9", "2", "5", "4", "D", "5", "2", "0", "4", "1", "4", "8", "A", "B", "6", "8", "2", "3", "3"}, _
         {"9", "1", "6", "E", "3", "5", "2", "1", "5", "E", "4", "2", "7", "B", "0", "3", "5", "7", "B", "1", "9", "F", "A", "5", "A", "8", "C", "3", "9", "0", "4", "4"}, _
         {"3", "4", "8", "3", "5", "9", "A", "5", "1", "7", "6", "E", "E", "8", "C", "4", "1", "9", "5", "2", "3", "0", "9", "A", "1", "0", "D", "E", "B", "8", "5", "5"}, _
         {"C", "2", "F", "7", "8", "5", "0", "6", "9", "B", "6", "0", "1", "0", "2", "9", "6", "3", "6", "9", "1", "7", "A", "8", "3", "D", "E", "2", "A", "3", "6", "6"}, _
         {"4", "5", "9", "6", "2", "A", "4", "F", "E", "4", "6", "B", "0", "5", "3", "7", "C", "B", "4", "E", "1", "A", "7", "1", "7", "3", "F", "0", "6", "C", "7", "7"}, _
         {"0", "E", "3", "4", "5", "7", "8", "9", "5", "0", "F", "9", "3", "9", "7", "6", "E", "0", "8", "1", "A", "2", "0", "3", "5", "7", "0", "6", "5", "4", "8", "8"}, _
         {"B", "7", "5", "F", "A", "8", "C", "3", "3", "F", "2", "4", "7", "3", "4", "3", "5", "7", "1", "A", "B", "6", "9", "5", "8", "0", "1", "3", "1", "7", "9", "9"}, _
         {"3", "1", "B", "C", "5", "4", "2", "1", "4", "9", "E", "8", "A", "1", "0", "1", "1", "2", "A", "0", "6", "8", "6", "4", "E", "1", "E", "1", "F", "0", "A", "A"}, _
         {"7", "C", "2", "7", "9", "6", "3", "C", "1", "2", "3", "2", "9", "4", "E", "F", "0", "A", "2", "F", "3", "9", "3", "E", "8", "F", "9", "7", "9", "E", "B", "B"}, _
         {"6", "9", "3", "2", "6", "5", "4", "0", "B", "5", "0", "1", "5", "9", "8", "C", "A", "0", "3", "6", "5", "E", "0", "1", "3", "9", "1", "B", "6", "1", "C", "C"}, _
         {"E", "6", "A", "8", "0", "B", "7", "E", "6", "C", "D", "7", "0", "7", "2", "A", "9", "C", "7", "3", "7", "3", "5", "0", "6", "C", "3", "B", "3", "9", "D", "D"}, _
         {"0", "1", "D", "3", "2", "E", "5", "2", "0", "4", "9", "6", "2", "9", "A", "0", "2", "F", "0", "E", "4", "0", "2", "D", "1", "7", "6", "E", "0", "7", "E", "E"}, _
         {"2", "E", "0", "7", "4", "2", "B", "1", "9", "2", "5", "3", "6", "A", "2", "C", "B", "E", "9", "2", "D", "1", "6", "C", "8", "A", "2", "6", "7", "3", "F", "F"}}
        ''' <summary>
        ''' Accumulated error text; written only through the LastError setter, which appends instead
        ''' of replacing.
        ''' </summary>
        Private sLastError As String = String.Empty
        ''' <summary>
        ''' Full path of the key file, set by InitCodiciProdotto; load and save use it as is.
        ''' </summary>
        Private sNomeFileWasabi As String = String.Empty
        Private sPercorsoWasabi As String = String.Empty
        ''' <summary>
        ''' Cipher for the local key file; server keys use a separate 1.5.0 instance created on
        ''' demand.
        ''' </summary>
        Private desEngine As clTripleDES
        ''' <summary>
        ''' Trial start date held in memory and mirrored in the registry by priLoadFromRegistry and
        ''' priSaveToRegistry; Date.MinValue means no start has been recorded.
        ''' </summary>
        Private dtWADataAbbInizioDefault As DateTime = Date.MinValue
        ''' <summary>
        ''' Number of days added to the trial start when NuovaChiave builds a demo key;
        ''' EstendiPeriodo can overwrite it with a decoded day count.
        ''' </summary>
        Private iWAGiorniProva As Integer = 30

        'Licenze supportate dal prodotto
        Private boWASupportoChiaveTemporanea As Boolean = False
        ''' <summary>
        ''' Both support flags are set only by InitCodiciProdotto for particular product codes;
        ''' otherwise they stay False, which disables EstendiPeriodo and demo checking.
        ''' </summary>
        Private boWASupportoChiaveDemo As Boolean = False

        'Codici di prodotto
        Private cCPAttuale As clCodiceProdotto = Nothing
        ''' <summary>
        ''' Local list of known product codes keyed by code string, filled by SetCPList and read
        ''' through the default property CPList.
        ''' </summary>
        Private dicCP As Dictionary(Of String, clCodiceProdotto) = New Dictionary(Of String, clCodiceProdotto)
        ''' <summary>
        ''' Remote product codes; stays Nothing until SetCPRemoteList creates a fresh dictionary,
        ''' and CPRemoteList ignores reads and writes while it is Nothing.
        ''' </summary>
        Private dicRemoteCP As Dictionary(Of String, clCodiceProdotto)
#End Region

#Region "Funzioni Private"
        ''' <summary>
        ''' Returns the physical address of the first interface in the order GetAllNetworkInterfaces
        ''' reports them, as the separator-free hex text PhysicalAddress.ToString produces, or an
        ''' empty string.
        ''' </summary>
        Private Function priGetMACAddress() As String
            'http://www.codeproject.com/KB/IP/Ip_Mac.aspx
            Dim nicCollection As System.Net.NetworkInformation.NetworkInterface() = _
                System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim strMAC As String = String.Empty

            If Not (nicCollection Is Nothing) Or nicCollection.Length >= 1 Then
                strMAC = nicCollection(0).GetPhysicalAddress().ToString()
            End If
            Return strMAC
        End Function

        ''' <summary>
        ''' Picks the Base64 key text for a key-file format version and decodes it; any version
        ''' other than 1.5.0 falls to the 1.0.0 key, so the encryptor and decryptor must be built
        ''' with the same version string.
        ''' </summary>
        Private Function priGetKey(sVersione As String) As Byte()
            Dim sKey As String = String.Empty

            Select Case sVersione
                Case "1.5.0"
                    sKey = "PLACEHOLDERKEYVERSION150AAAAAAAA"
                Case Else 'Per default e' 1.0.0
                    sKey = "PLACEHOLDERKEYVERSION100AAAAAAAA"
            End Select

            Return Convert.FromBase64String(sKey)
        End Function

        ''' <summary>
        ''' Returns the IV that goes with priGetKey for the same version; both must be requested
        ''' with the same version string or encryption and decryption will not match.
        ''' </summary>
        Private Function priGetIV(sVersione As String) As Byte()
            Dim bIV As Byte()

            Select Case sVersione
                Case "1.5.0"
                    bIV = {0, 0, 0, 0, 0, 0, 0, 0}
                Case Else 'Per default e' 1.0.0
                    bIV = {0, 0, 0, 0, 0, 0, 0, 0}
            End Select

            Return bIV
        End Function

        ''' <summary>
        ''' Ensures sPercorsoWasabi exists before a save and returns True when it already existed or
        ''' was created; failures are appended to LastError and return False.
        ''' </summary>
        Private Function priCreateFolder() As Boolean
            Dim boReturn As Boolean = False

            Try
                If Not IO.Directory.Exists(sPercorsoWasabi) Then
                    IO.Directory.CreateDirectory(sPercorsoWasabi)
                    boReturn = True

                    'Sistemo i settaggi di sicurezza
                    Dim everyone As New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing)
                    Dim diDirInfo As IO.DirectoryInfo = New IO.DirectoryInfo(sPercorsoWasabi)
                    Dim ds As System.Security.AccessControl.DirectorySecurity = diDirInfo.GetAccessControl()

                    ' Grants the Everyone group full control inherited by files and subfolders;
                    ' InheritOnly keeps the rule off the folder itself, so only items created
                    ' inside it pick it up.
                    ds.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(everyone, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, System.Security.AccessControl.AccessControlType.Allow))
                    diDirInfo.SetAccessControl(ds)

                Else
                    ' An existing folder counts as success and its permissions are not touched.
                    boReturn = True
                End If
            Catch ex As Exception
                ' boReturn is set to True right after CreateDirectory, so a failure while applying
                ' permissions still returns True, with the exception recorded in LastError.
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function
#End Region

#Region "Funzioni Pubbliche"
        ''' <summary>
        ''' Reads the local key file, decrypts it with the 1.0.0 engine and loads its rows into
        ''' tableChiavi; returns False with LastError filled if any step throws.
        ''' </summary>
        Public Function LoadFileChiavi() As Boolean
            Dim boReturn As Boolean = False
            Dim sEncryptedXML As String = String.Empty
            Dim sDecryptedXML As String = String.Empty

            Try

                'Leggo il contenuto del file
                Using rdFile As New IO.StreamReader(sNomeFileWasabi)
                    sEncryptedXML = rdFile.ReadToEnd
                    rdFile.Close()
                End Using

                ' The decrypted text must be the XML written by SaveFileChiavi for ReadXml to map
                ' it onto the key columns.
                sDecryptedXML = desEngine.Decrypt(sEncryptedXML)
                Using rdTableChiave As New IO.StringReader(sDecryptedXML)
                    ' ReadXml adds the file's rows to those already in the table and does not move
                    ' iIndiceChiave, so TrovaChiave has to run afterwards to select a row.
                    tableChiavi.ReadXml(rdTableChiave)
                    rdTableChiave.Close()
                    boReturn = True
                End Using


            Catch ex As Exception
                ' Every public method records exceptions in this form: the throwing method's name,
                ' the message, a newline and the stack trace, appended to any earlier error; the
                ' return value stays False.
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Loads a server key supplied as encrypted text; an empty input returns False without
        ''' touching LastError.
        ''' </summary>
        Public Function LoadFileChiaviServer(sInput As String) As Boolean
            Dim boReturn As Boolean = False
            Dim sDecryptedXML As String = String.Empty

            Try
                If sInput <> String.Empty Then
                    ' Uses the 1.5.0 key pair, the same one SaveFileChiaviServer encrypts with, so
                    ' text produced there decodes here.
                    Dim desEngine1_5_0 As New clTripleDES(priGetKey("1.5.0"), priGetIV("1.5.0"))
                    sDecryptedXML = desEngine1_5_0.Decrypt(sInput)
                    Using rdTableChiave As New IO.StringReader(sDecryptedXML)
                        tableChiavi.ReadXml(rdTableChiave)
                        rdTableChiave.Close()
                    End Using
                    boReturn = True
                End If
            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Serialises every row of the table, not just the current one, encrypts it with the 1.0.0
        ''' engine and overwrites the key file. Changes made to key rows by NuovaChiave or
        ''' RegistraChiave stay only in memory until this runs.
        ''' </summary>
        Public Function SaveFileChiavi() As Boolean
            Dim boReturn As Boolean = False
            Dim sDecriptedXML As String = String.Empty
            Dim sEnryptedXML As String = String.Empty

            Try
                'Creo la stringa XML
                Using wrFile As New IO.StringWriter
                    tableChiavi.WriteXml(wrFile)
                    sDecriptedXML = wrFile.ToString()
                    wrFile.Close()
                End Using
                ' Encryption happens before any file is touched, so a failure here leaves the
                ' existing file unchanged.
                sEnryptedXML = desEngine.Encrypt(sDecriptedXML)

                'Salvo il nuovo XML nel file
                priCreateFolder()
                ' False opens the file for overwrite, so the file always holds just the current
                ' table.
                Using SwFile As New IO.StreamWriter(sNomeFileWasabi, False)
                    SwFile.Write(sEnryptedXML)
                    SwFile.Close()
                End Using
                boReturn = True

            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Builds a single 1.5.0 server key for a customer with an explicit expiry, encrypts it
        ''' with the 1.5.0 key pair and writes it to a file named after the new access GUID.
        ''' </summary>
        Public Function SaveFileChiaviServer(sNominativo As String, sRagioneSociale As String, sCodiceCliente As String, dtDataAbbScadenza As DateTime) As Boolean
            Dim boReturn As Boolean = False

            Try
                ' NewRow takes the table's schema but is not part of the table until Rows.Add
                ' below, so clearing the table does not remove it.
                Dim rowChiave As System.Data.DataRow = tableChiavi.NewRow
                Dim guidCodiceAccesso As Guid = Guid.NewGuid

                With rowChiave
                    Dim dtDataCreazione As DateTime = Now
                    .Item("Nominativo") = sNominativo
                    .Item("RagioneSociale") = sRagioneSociale
                    .Item("CodiceCliente") = sCodiceCliente
                    ' MAC and Seriale are empty strings, not DBNull, so TrovaChiave, which only
                    ' tests for null, will select this row on any machine.
                    .Item("MAC") = String.Empty
                    .Item("Seriale") = String.Empty
                    .Item("CodiceProdotto") = Me.CPAttuale
                    .Item("CodiceAccesso") = guidCodiceAccesso
                    ' The expected code is derived from the full GUID text, 32 hex digits and 4
                    ' hyphens, which walks every column of sCifre once.
                    .Item("CodiceWasabi") = priCreateWasabiREAL(guidCodiceAccesso.ToString)
                    ' Version 1.5.0 makes WADataAbbScadenza return the stored DataAbbScadenza
                    ' instead of recomputing it from the start date.
                    .Item("VersioneWasabi") = "1.5.0"
                    ' New keys start with 10 attempts, the same value WATentativi reports when no
                    ' key is selected.
                    .Item("Tentativi") = 10
                    .Item("DataCreazione") = dtDataCreazione
                    .Item("Demo") = False
                    .Item("DataAbbInizio") = dtDataCreazione
                    .Item("DataAbbScadenza") = dtDataAbbScadenza
                End With

                ' Only one key row is kept: earlier rows are discarded before the new one is
                ' added.
                If tableChiavi.Rows.Count > 0 Then
                    tableChiavi.Rows.Clear()
                End If
                tableChiavi.Rows.Add(rowChiave)

                'Creo la stringa XML
                Dim sDecriptedXML As String = String.Empty
                Dim sEnryptedXML As String = String.Empty

                Using wrFile As New IO.StringWriter
                    tableChiavi.WriteXml(wrFile)
                    sDecriptedXML = wrFile.ToString()
                    wrFile.Close()
                End Using

                ' The server file is encrypted with the 1.5.0 key pair, not the 1.0.0 engine used
                ' for the local file, matching LoadFileChiaviServer.
                Dim desWasabi1_5_0 As New clTripleDES(priGetKey("1.5.0"), priGetIV("1.5.0"))
                sEnryptedXML = desWasabi1_5_0.Encrypt(sDecriptedXML)

                'Salvo il nuovo XML nel file
                Using SwFile As New IO.StreamWriter("P:\" & guidCodiceAccesso.ToString & ".TXT", False)
                    SwFile.Write(sEnryptedXML)
                    SwFile.Close()
                End Using
                boReturn = True

            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Selects the first row whose MAC column is not DBNull and stores its position in
        ''' iIndiceChiave; the stored MAC is not compared with PCMAC. For rows [MAC null, MAC empty
        ''' string] the index becomes 1. Returns False with the index at -1 when no row qualifies.
        ''' </summary>
        Public Function TrovaChiave() As Boolean
            Dim boReturn As Boolean = False
            Dim sMACAddress As String = String.Empty
            Dim iIndice As Integer = 0

            Try
                ' Reset first so a failed search does not leave a previously selected row in
                ' place.
                iIndiceChiave = -1
                With tableChiavi
                    If .Rows.Count > 0 Then
                        For Each rowChiave As System.Data.DataRow In .Rows
                            If Not rowChiave.IsNull("MAC") Then
                                iIndiceChiave = iIndice
                                Exit For
                            Else
                                iIndice += 1
                            End If
                        Next
                    End If
                End With


                ' Success is simply whether a row was found.
                boReturn = iIndiceChiave >= 0

            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Convenience overload that stores zero extra subscription days for a non-demo key.
        ''' </summary>
        Public Function NuovaChiave(boDemo As Boolean) As Boolean
            Return Me.NuovaChiave(boDemo, 0)
        End Function

        ''' <summary>
        ''' Replaces the table with a single new key for this PC, marks it demo or not, and selects
        ''' it. Demo keys get a trial start and expiry straight away; non-demo keys only store
        ''' iGiorniRestanti and receive their dates later in RegistraChiave.
        ''' </summary>
        Public Function NuovaChiave(boDemo As Boolean, iGiorniRestanti As Integer) As Boolean
            Dim boReturn As Boolean = False
            ' The GUID supplies the random part of the access code built below.
            Dim guidCodiceAccesso As Guid = Guid.NewGuid

            Try
                Dim rowChiave As System.Data.DataRow
                ' Either branch leaves exactly one fresh row, so any key loaded earlier is dropped
                ' from memory.
                If tableChiavi.Rows.Count = 0 Then
                    rowChiave = tableChiavi.Rows.Add()
                Else
                    tableChiavi.Rows.Clear()
                    rowChiave = tableChiavi.Rows.Add()
                End If

                With rowChiave
                    Dim dtDataCreazione As DateTime = Now
                    ' Nominativo and RagioneSociale are read through the properties before
                    ' iIndiceChiave is moved to the new row, so their values depend on the index
                    ' still pointing at a valid row after the clear.
                    .Item("Nominativo") = Me.WANominativo
                    .Item("RagioneSociale") = Me.WARagioneSociale
                    .Item("CodiceCliente") = String.Empty
                    .Item("MAC") = Me.PCMAC
                    .Item("Seriale") = Me.PCSeriale
                    .Item("CodiceProdotto") = Me.CPAttuale
                    ' Takes 17 characters starting at index 6 of the upper-case GUID, which are 2
                    ' hex digits followed by three hyphen-and-4-digit groups. With the prefix this
                    ' gives the 19-character form 40XX-XXXX-XXXX-XXXX, hyphens at positions 4, 9
                    ' and 14, the length RegistraChiave and EstendiPeriodo expect.
                    .Item("CodiceAccesso") = "40" & guidCodiceAccesso.ToString.ToUpper.Substring(6, 17)
                    ' Version 1.0.0 makes WADataAbbScadenza compute a non-demo expiry from the
                    ' start date instead of reading the stored one.
                    .Item("VersioneWasabi") = "1.0.0"
                    .Item("Tentativi") = 10
                    .Item("DataCreazione") = dtDataCreazione
                    ' The Demo flag decides which branch CheckChiave() uses and which message
                    ' WADescrizioneAbbonamento builds.
                    .Item("Demo") = boDemo
                    If boDemo Then
                        'Questa e' una chiave di VALUTAZIONE
                        'La scadenza di default viene salvata in un apposito campo nel registro di sistema
                        Dim dtDataAbbInizio As DateTime = Me.WADataAbbInizioDefault

                        'Se mi sto valutando con un altro prodotto, allora non e' il momento di iniziare a contare i 30 giorni di valutazione
                        'Pertanto, ho due possibilita':
                        ' 1) Il prodotto non supporta il periodo di valutazione
                        ' 2) Il prodotto supporta il periodo di valutazione: verifico la presenza della data nel registro di sistema del computer
                        'Nel caso ci fosse, rileggo il valore tramite la proprieta' Me.WADataAbbInizioDefault
                        If dtDataAbbInizio = Date.MinValue Then
                            'Non si sta usando nessun altro prodotto, pertanto devo iniziare a contare i giorni di evaluation
                            'Leggo il valore scritto l'ultima volta dal registro
                            Me.priLoadFromRegistry()
                            ' priLoadFromRegistry sets WADataAbbInizioDefault itself, and resets
                            ' it to Date.MinValue when no readable date is stored.
                            dtDataAbbInizio = Me.WADataAbbInizioDefault
                        End If

                        If dtDataAbbInizio = Date.MinValue Then
                            'Il prodotto da valutare deve iniziare il proprio periodo di evaluation
                            'Aggiorno il valore in memoria ed il registro di sistema con la data corrente
                            dtDataAbbInizio = Now
                            Me.WADataAbbInizioDefault = dtDataAbbInizio
                            ' Persisting the first trial start means a new demo key created later
                            ' reuses this date instead of restarting the trial.
                            priSaveToRegistry()
                        Else
                            'La data di abbonamento e' gia stata valorizzata
                        End If

                        'Valorizzo tutte le date di scadenza e gli altri parametri della chiave
                        .Item("DataAbbInizio") = dtDataAbbInizio
                        ' The time of day is dropped. With a trial start at 10:15 and
                        ' WAGiorniProva 30, the expiry is 23:59:59 on the calendar day 30 days
                        ' after the start.
                        Dim dtDataAbbScadenza As DateTime = DateAdd(DateInterval.Day, Me.WAGiorniProva, dtDataAbbInizio)
                        .Item("DataAbbScadenza") = New DateTime(dtDataAbbScadenza.Year, dtDataAbbScadenza.Month, dtDataAbbScadenza.Day, 23, 59, 59)
                        ' Demo keys store zero extra days, so nothing is added to their dates
                        ' later.
                        .Item("GiorniRestanti") = 0
                    Else
                        ' For non-demo keys DataAbbInizio and DataAbbScadenza stay DBNull here;
                        ' RegistraChiave adds this day count to the start date it sets.
                        .Item("GiorniRestanti") = iGiorniRestanti
                    End If
                End With

                ' The table holds only the new row at this point, so the index is 0.
                Me.iIndiceChiave = tableChiavi.Rows.Count - 1
                boReturn = Me.iIndiceChiave >= 0

            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Validates the selected key. A non-demo key must have a start not later than now, an
        ''' installed product release not later than the key's expiry when the key's product code is
        ''' older, and a stored Wasabi code equal to the one recomputed from the access code. A demo
        ''' key only needs time left. Problems are raised as exceptions and the Catch records their
        ''' text in LastError.
        ''' </summary>
        Public Function CheckChiave(boDemo As Boolean) As Boolean
            'Logica di confronto
            ' 1) Prendo il valore attuale nel PC della
            '    chiave
            ' 2) Verifico che sia valida (se non lo fosse, la classe clSecurityKey che abilita/disabilita
            '    una voce di menu non avrebbe proprio potuto funzionare)
            ' 3) Prendo il codice di prodotto
            ' 4) Se il codice e' di quelli presenti nella lista Codici Prodotto (sculati in base allo scaricamento da parte di Jallavik)
            '    allora lo imposto subito come codice di prodotto (questo mi serve per l'update del prodotto)
            ' 5) Ricalcolo il codice e lo confronto con quello memorizzato
            Dim boReturn As Boolean = True
            ' Gate for the stored-code check below; set only by the product-version comparison.
            Dim boCodiceCorretto As Boolean = False

            Try
                If Me.iIndiceChiave >= 0 Then
                    'Se la chiave è VALIDA...
                    Select Case boDemo
                        Case False
                            'Questo controllo verifica la CHIAVE REAL
                            If Me.WADataAbbInizio <= Now Then
                                'Il sistema sta reggendo all'hack "cambio la data di sistema del PC"
                                'Adesso, guardo se la data di scadenza dell'abbonamento è superiore alla data di rilascio del prodotto installato

                                'Cerco il codice di prodotto che verra installato tramite wasabi
                                Dim cpProssimo As clCodiceProdotto = Nothing
                                ' CPList returns Nothing for a code missing from the local list
                                ' instead of throwing, and that case is handled as unverifiable.
                                cpProssimo = Me.CPList(Me.WACodiceProdotto)

                                If cpProssimo Is Nothing Then
                                    'Non e' possibile verificare la data
                                    'Allora inizializzo boCodiceCorretto = True e continuo con la verifica
                                    boCodiceCorretto = True
                                ElseIf Me.CPAttuale > cpProssimo Then
                                    'Il codice attuale e' dopo del codice che verrebbe installato
                                    'Allora verifico che il codice attuale sia uguale o inferiore alla data di scadenza 
                                    boCodiceCorretto = Me.cCPAttuale.DataRilascio <= Me.WADataAbbScadenza
                                Else
                                    'Il codice attuale e' uguale o inferiore alla versione di prodotto che verra installata
                                    'Quindi inizializzo boCodiceCorretto = True per proseguire la verifica
                                    boCodiceCorretto = True
                                End If
                            Else
                                'Il sistema NON sta reggendo all'hack "cambio la data di sistema del PC"
                                Throw New Exception(("Si e' verificata una discrepanza tra la data di sistema e il periodo di inizio dell'abbonamento. La chiave non può essere ritenuta valida."))
                            End If

                            ' The stored code is checked only after the product-version gate
                            ' passes.
                            If boCodiceCorretto Then
                                'Il versionamento dell'applicazione e' corretto
                                'Pertanto si può verificare la bontà della chiave usando il codice Wasabi memorizzato
                                If Me.WACodiceWasabi Is Nothing Then
                                    'Il Codice WASABI non e' valorizzato: la chiave e' scaduta
                                    boReturn = False
                                Else
                                    'Il codice WASABI è valorizzato, pertanto si può verificare la bontà della chiave
                                    boReturn = Me.CheckChiave(Me.WACodiceWasabi)

                                    ' A wrong code is turned into an exception so its text reaches
                                    ' LastError.
                                    If Not boReturn Then
                                        Throw New Exception(("Il codice Wasabi '" & Me.WACodiceWasabi & _
                                                             "' fornito dall'utente non e' valido o non specificato"))
                                    End If
                                End If
                            Else
                                'Il versionamento dell'applicazione NON e' corretto
                                'Ad esempio: l'aggiornamento automatico del prodotto e' fermo nel tempo
                                Throw New Exception(("Si e' verificata una discrepanza tra il riferimento al prodotto installato e quello presente nella chiave. La chiave potrebbe non risultare valida"))
                            End If
                        ' GiorniRestanti returns -1 when the clock is before the start and a
                        ' negative value after expiry, so both cases fail this check.
                        Case True
                            'Questo controllo verifica la CHIAVE DEMO (o TEMPORANEA)
                            boReturn = Me.GiorniRestanti > 0

                            If Not boReturn Then
                                Throw New Exception(("Il periodo di valutazione è terminato."))
                            End If
                    End Select

                End If
            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Chooses the demo or the non-demo check for the selected key and returns False without
        ''' checking when no key is selected. The demo check runs only when the product supports
        ''' demo keys and the row is marked Demo.
        ''' </summary>
        Public Function CheckChiave() As Boolean
            Dim boReturn As Boolean = False

            Try
                If Me.iIndiceChiave >= 0 Then
                    'Logica di applicazione
                    '1) Se il prodotto gestisce la DEMO, allore il controllo è per: WADemo = True e quella che viene chiamata
                    '   chiave temporanea
                    '2) Se il prodotto non gestisce la DEMO, allora il controllo è per: WADemo = False
                    '3) La chiamata viene eseguita utilizzando sempre il parametro del metodo CheckChiave(boDemo),
                    '   pertanto il condiderare o meno la proprieta WADemo nelle esecuzioni di chiamate al metodo è
                    '   un fattore di configurazione legato al prodotto installato

                    'Logica di applicazione
                    boReturn = Me.CheckChiave(Me.WASupportoChiaveDemo AndAlso Me.WADemo)
                End If
            Catch ex As Exception
                Me.LastError = ex.TargetSite.Name & ": " & ex.Message & Environment.NewLine & ex.StackTrace
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Returns the fractional number of days from now to WADataAbbScadenza, or -1 when the
        ''' clock is before WADataAbbInizio. With an expiry at 23:59:59 two days ahead and a call at
        ''' noon, the result is about 2.5. After expiry the value is negative; with no key both
        ''' dates are Date.MinValue and the result is a large negative number.
        ''' </summary>
        Public Function GiorniRestanti(boSafe As Boolean) As Double
            Dim dRitorno As Double = -1

            Dim dtAdesso As DateTime = Now
            If dtAdesso < Me.WADataAbbInizio Then
                dRitorno = -1
            Else
                ' Fractional days are kept so callers can separate less than a day from whole
                ' days, as WADescrizioneAbbonamento does.
                Dim tsDiff As TimeSpan = Me.WADataAbbScadenza.Subtract(Now)
                dRitorno = CDbl(tsDiff.TotalDays)
            End If

            Return dRitorno
        End Function

        ''' <summary>
        ''' Overload used by the checks and the description properties.
        ''' </summary>
        Public Function GiorniRestanti() As Double
            Return Me.GiorniRestanti(True)
        End Function

        ''' <summary>
        ''' Compares a candidate code with the code recomputed from the selected key's access code.
        ''' </summary>
        Private Function CheckChiave(sCodiceWasabi As String) As Boolean
            Return sCodiceWasabi = Me.WACodiceWasabiREAL()
        End Function

        ''' <summary>
        ''' Activates the selected key with a 19-character code. If positions 2–3, 7–8 and 12–13
        ''' form a hex number, the code is compared directly. Otherwise those six characters carry a
        ''' start date: once decoded, they are replaced by the expected characters before the
        ''' comparison. On success the row becomes a non-demo key with new dates; on failure
        ''' Tentativi is decremented. Nothing is written to disk here.
        ''' </summary>
        Public Function RegistraChiave(sCodiceWasabi As String) As Boolean
            Dim boReturn As Boolean = False

            ' sCodiceWasabi must not be Nothing: And evaluates both sides, and Length on Nothing
            ' throws outside any Try.
            If (Me.iIndiceChiave >= 0 And sCodiceWasabi.Length = 19) Then
                Dim rowChiave As System.Data.DataRow = tableChiavi.Rows(Me.iIndiceChiave)
                ' Stays at now unless a date code is decoded below, so a plain code registers with
                ' today as its start.
                Dim dtAbbDataInizio As DateTime = Now

                sCodiceWasabi = sCodiceWasabi.ToUpper

                ' For 40AB-CDEF-1234-5678 the pieces are AB, EF and 34, giving ABEF34, which
                ' parses as hex, so no date decoding takes place.
                Dim sGiorniCodificati As String = sCodiceWasabi.Substring(2, 2) & sCodiceWasabi.Substring(7, 2) & sCodiceWasabi.Substring(12, 2)
                Dim iTest As Integer = 0

                ' Six hex digits always fit in an Integer, so only codes with a non-hex letter in
                ' those places reach the date table.
                If Not Integer.TryParse(sGiorniCodificati, Globalization.NumberStyles.HexNumber, Nothing, iTest) Then
                    ' The table is rebuilt on every call from a seed taken from the third group of
                    ' the access code, so it matches the one the code was generated from only when
                    ' the seeds agree.
                    Dim dicListaDate As Dictionary(Of String, String) = Me.priGeneraListaDate(Me.priGetSeedClassic(Me.WACodiceAccesso))
                    If dicListaDate.ContainsKey(sGiorniCodificati) Then
                        ' Values look like 0123;4: the day offset, then the weekday index the code
                        ' is valid on.
                        Dim sContenuto() As String = dicListaDate(sGiorniCodificati).Split(CChar(";"))
                        Dim iIndiceGiorno As Integer = CInt(sContenuto(0))
                        Dim bGiornoSettimana As Byte = CByte(sContenuto(1))

                        ' DayOfWeek counts Sunday as 0, the same 0–6 range the table assigns, so a
                        ' date code is accepted only on its own weekday.
                        If bGiornoSettimana = CByte(Now.DayOfWeek) Then
                            'Il codice contiene il giorno della settimana nel quale e' stata generata la chiave
                            'Ricavo la data di inizio abbonamento a partire da una data di
                            'riferimento cablata (01/06/2005)
                            dtAbbDataInizio = DateAdd(DateInterval.Day, iIndiceGiorno, New Date(632531808010000000))

                            'La verifica che faccio e' la seguente
                            'Se la data appena calcolata e' MINORE di adesso, allora procedo a scrivere la chiave
                            'altrimenti, la chiave non può essere trascritta in quanto il codice temporale non corrisponde.
                            'NOTA: la verifica viene eseguita a questo punto perche', sebbene ho controllato che il codice
                            'della settimana corrisponde, non e' detto che il codice non fosse una data futura e timbrata
                            'come giorno valido ...
                            If dtAbbDataInizio <= Now Then
                                'Imposto il dummy
                                rowChiave.Item("DataCreazione") = Now
                                ' DataCreazione and GiorniRestanti are overwritten before the code
                                ' is verified, so they change even if the comparison below fails.
                                rowChiave.Item("GiorniRestanti") = 0

                                'Sistemo l'XML di comodo, eliminando i caratteri fissi
                                Dim iLunghezza As Integer = sCodiceWasabi.Length - 1
                                Dim sTmp As String = String.Empty
                                Dim sFixedValue As String = Me.WACodiceWasabiREAL

                                ' The loop keeps the candidate's own characters except at
                                ' positions 2, 3, 7, 8, 12 and 13, which are taken from the
                                ' expected code. The date-carrying letters disappear, and the
                                ' other 13 characters must still match for CheckChiave to accept
                                ' the result.
                                For i As Integer = 0 To iLunghezza
                                    Dim sFixedChar As String = String.Empty
                                    Select Case i
                                        Case 2, 3, 7, 8, 12, 13
                                            sFixedChar = sFixedValue.Substring(i, 1)
                                        Case Else
                                            sFixedChar = sCodiceWasabi.Substring(i, 1)
                                    End Select
                                    sTmp &= sFixedChar
                                Next

                                sCodiceWasabi = sTmp
                            End If
                        End If
                    End If
                End If

                ' A date code that fails the weekday or future-date test was not rewritten, so it
                ' is compared as typed.
                If Me.CheckChiave(sCodiceWasabi) Then
                    'Imposto la chiave valida
                    rowChiave.Item("CodiceWasabi") = sCodiceWasabi

                    'Memorizzo la nuova data di abbonamento iniziale nel registro di sistema
                    'in modo da intercettare il caso:
                    '  -A installa la versione X settembre
                    '  -A disinstalla X
                    '  -A installa X dicembre
                    'Essendo C a 0, C pensa (senza la verifica che faccio qui) che A ha un abbonamento di un anno
                    Me.WADataAbbInizioDefault = dtAbbDataInizio
                    ' The registry result is ignored; the new start is applied to the row
                    ' regardless.
                    priSaveToRegistry()
                    rowChiave.Item("DataAbbInizio") = Me.WADataAbbInizioDefault

                    'Aggiorno le date di abbonamento di inizio e fine in base al numero
                    'di giorni di durata del periodo.

                    'Il 11/06/2011 è stato stabilito come data "LIMITE" dopo la quale eseguire l'aggiornamento della data di scadenza
                    'in quella relativa al 31/12 dell'anno di riferimento + abbonamento di 1 anno
                    If Me.WADataAbbInizioDefault >= #6/11/2011# Or Me.WADataCreazione >= #6/11/2011# Then
                        ' Adds the stored extra days, keeps the date at 23:59:59 and adds 365
                        ' days. A start at 14:00 on some day with GiorniRestanti 5 gives 23:59:59
                        ' on the day 370 days later. The same rule is repeated in
                        ' WADataAbbScadenza.
                        dtAbbDataInizio = DateAdd(DateInterval.Day, Me.WAGiorniRestanti, dtAbbDataInizio)
                        Dim dtScadenza As DateTime = New DateTime(dtAbbDataInizio.Year, dtAbbDataInizio.Month, dtAbbDataInizio.Day, 23, 59, 59)
                        dtScadenza = dtScadenza.AddDays(365)

                        rowChiave.Item("DataAbbScadenza") = dtScadenza
                    Else
                        ' Starts before the fixed cutoff, for keys also created before it, expire
                        ' at 23:59:59 on 31 December of the start year.
                        rowChiave.Item("DataAbbScadenza") = New DateTime(dtAbbDataInizio.Year, 12, 31, 23, 59, 59)
                    End If

                    'Aggiorno gli altri campi
                    rowChiave.Item("Demo") = False

                    ' Success only changes memory; SaveFileChiavi must follow for the activation
                    ' to persist.
                    boReturn = True
                Else
                    ' The counter is only decremented here; any limit on attempts is left to
                    ' callers reading WATentativi.
                    Dim iTentativi As Integer = Me.WATentativi
                    iTentativi -= 1
                    rowChiave.Item("Tentativi") = iTentativi
                End If

            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Extends a trial when the product supports temporary keys. The code is matched by prefix
        ''' against the expected code. A full 19-character match has its last four letters looked up
        ''' to set WAGiorniProva; a match on just the first 9 characters is accepted without
        ''' changing it. On success the trial start is reset to now in memory and in the registry;
        ''' the key row is not changed.
        ''' </summary>
        Public Function EstendiPeriodo(sCodiceWasabi As String) As Boolean
            Dim boReturn As Boolean = False

            If (Me.iIndiceChiave >= 0 And Me.WASupportoChiaveTemporanea()) Then
                'La chiave corrente etende il periodo di abbonamento
                'Eseguo le verifiche
                'Ottengo il codice wasabi per estensione
                sCodiceWasabi = sCodiceWasabi.ToUpper
                ' Expected code for the selected key; its first 14 characters are 40XX-XXXX-XXXX,
                ' twelve hex digits in three groups.
                Dim sWasabiESTENSIONE As String = Me.WACodiceWasabiREAL
                Dim iLunghezza As Integer = sCodiceWasabi.Length
                Dim iCorrispondenza As Integer = 0

                ' Fourteen matching characters count as 12 digits, nine (two groups and a hyphen)
                ' as 8.
                If iLunghezza = 19 Then
                    If sCodiceWasabi.Substring(0, 14) = sWasabiESTENSIONE.Substring(0, 14) Then
                        'Siamo con il codice wasabi completo -> Corrispondenza completa
                        iCorrispondenza = 12
                    ElseIf sCodiceWasabi.Substring(0, 9) = sWasabiESTENSIONE.Substring(0, 9) Then
                        'Corrispondenza primaria = Primi 4 elementi + trattino
                        iCorrispondenza = 8
                    End If
                ElseIf iLunghezza >= 9 AndAlso sCodiceWasabi.Substring(0, 9) = sWasabiESTENSIONE.Substring(0, 9) Then
                    'Corrispondenza primaria = Primi 4 elementi + trattino
                    iCorrispondenza = 8
                End If

                'Valuto la corrispondenza parziale per capire con quale codice siamo arrivati qua
                If (iCorrispondenza = 12 And iLunghezza = sWasabiESTENSIONE.Length) Then
                    'Verifico il check-digit
                    Dim sCheckCode As String = Right(sCodiceWasabi, 4)
                    ' Check codes come from a separate table seeded from the second group of the
                    ' access code; the last four characters, such as HJKM, are the lookup key.
                    Dim dicListaGiorni As Dictionary(Of String, String) = Me.priGeneraListaGiorni(Me.priGetSeed(Me.WACodiceAccesso))

                    If dicListaGiorni.ContainsKey(sCheckCode) Then
                        Dim sContenuto() As String = dicListaGiorni(sCheckCode).Split(CChar(";"))
                        ' Values look like 045;3: trial days, then the weekday index the code is
                        ' valid on.
                        Dim iIndiceGiorno As Integer = CInt(sContenuto(0))
                        Dim bGiornoSettimana As Byte = CByte(sContenuto(1))

                        'Verifico la presenza del check del giorno della settimana per la restituzione del codice di 
                        'attivazione
                        If iIndiceGiorno > 0 Then
                            ' Like RegistraChiave, a non-zero code works only on the weekday
                            ' stored with it.
                            If bGiornoSettimana = CByte(Now.DayOfWeek) Then
                                Me.WAGiorniProva = iIndiceGiorno
                                boReturn = True
                            Else
                                boReturn = False
                            End If
                        ElseIf iIndiceGiorno = 0 Then
                            ' Offset 0 appears once in the table, with weekday 0, and is accepted
                            ' on any day; it sets the trial length to zero.
                            Me.WAGiorniProva = 0
                            boReturn = True
                        Else
                            boReturn = False
                        End If
                    Else
                        boReturn = False
                    End If
                Else
                    ' Reached by prefix-only matches and by codes whose length differs from the
                    ' expected code; either is accepted once at least the first 9 characters
                    ' match.
                    If iCorrispondenza >= 8 Then
                        boReturn = True
                    Else
                        boReturn = False
                    End If
                End If

                If boReturn Then
                    'Aggiorno la data di abbonamento DEFAULT
                    Me.WADataAbbInizioDefault = Now
                    Me.priSaveToRegistry()
                End If
            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Turns the second group of the access code into a seed: for 40AB-CDEF-1234-5678,
        ''' characters 5–8 are CDEF, giving 52719. Codes shorter than 9 characters, groups that are
        ''' not hex, and a group of 0000 all give 666.
        ''' </summary>
        Private Function priGetSeed(sAccesso As String) As Integer
            Dim iSeme As Integer = 0

            Try
                If sAccesso <> String.Empty AndAlso sAccesso.Length >= 9 Then
                    iSeme = Integer.Parse(sAccesso.Substring(5, 4), Globalization.NumberStyles.HexNumber)
                End If
            Catch ex As Exception
                iSeme = 666
            Finally
                ' The Finally also maps a successful parse of zero to 666, so 0 is never returned.
                If iSeme = 0 Then
                    iSeme = 666
                End If
            End Try

            Return iSeme
        End Function

        ''' <summary>
        ''' Builds the check-code table for EstendiPeriodo: 1261 distinct four-letter codes, each
        ''' mapped to a day offset and a weekday. Weekday 0 receives offsets 0–180 and weekdays 1–6
        ''' receive 1–180, so 181 + 6 × 180 = 1261 entries.
        ''' </summary>
        Private Function priGeneraListaGiorni(iSeme As Integer) As Dictionary(Of String, String)
            ' A Random with a given seed replays the same sequence, so the same access code always
            ' rebuilds the same table.
            Dim rndSequence As Random = New Random(iSeme)
            Dim dicDateList As Dictionary(Of String, String) = New Dictionary(Of String, String)(1260)

            Dim bytePrimoCarattere As Byte = CByte(AscW("G"))
            Dim byteUltimoCarattere As Byte = CByte(AscW("Z"))
            Dim byteCarattereO As Byte = CByte(AscW("O"))

            Dim byteGiornoOggi As Byte = 0
            Dim byteGiornoSettimana As Byte = 0

            Do
                Dim sCodice As String = String.Empty

                'Genero un numero casuale che corrisponde al valore decimale di un carattere
                'compreso tra G e Z pertanto due bytes contengono il range di valori
                Do
                    ' Random.Next excludes its upper bound, so letters run from G to Y. Skipping O
                    ' and repeated letters leaves 18 candidates for each four-letter code.
                    Dim byteValore As Byte = CByte(rndSequence.Next(bytePrimoCarattere, byteUltimoCarattere))
                    If (byteValore <> byteCarattereO) And Not sCodice.Contains(Chr(byteValore)) Then
                        sCodice = sCodice & Chr(byteValore)
                    End If
                Loop While sCodice.Length <> 4

                ' A repeated code is dropped without advancing the offset, so each offset is
                ' assigned to exactly one code.
                If Not dicDateList.ContainsKey(sCodice) Then
                    dicDateList.Add(sCodice, byteGiornoOggi.ToString("000") & ";" & byteGiornoSettimana.ToString)
                    byteGiornoOggi += CByte(1)
                End If

                'Procedo con l'assegnazione del giorno della settimana
                If byteGiornoOggi = 181 Then
                    'Ricomincio conta giorno da uno e incremento il numero della settimana
                    byteGiornoOggi = 1
                    ' Once a weekday has its offsets, counting restarts at 1, so offset 0 exists
                    ' only for weekday 0.
                    byteGiornoSettimana += CByte(1)
                End If
                'Adesso, ho generato un codice con il corrispondente giorno nella settimana

            Loop While dicDateList.Count <> 1261

            Return dicDateList
        End Function

        ''' <summary>
        ''' Seed for the RegistraChiave date table, taken from the third group: for
        ''' 40AB-CDEF-1234-5678, characters 10–13 are 1234, giving 4660. Codes of 9 to 13 characters
        ''' make Substring throw, which the Catch turns into 666, as are zero and shorter codes.
        ''' </summary>
        Private Function priGetSeedClassic(sAccesso As String) As Integer
            Dim iSeme As Integer = 0

            Try
                If sAccesso <> String.Empty AndAlso sAccesso.Length >= 9 Then
                    iSeme = Integer.Parse(sAccesso.Substring(10, 4), Globalization.NumberStyles.HexNumber)
                End If
            Catch ex As Exception
                iSeme = 666
            Finally
                If iSeme = 0 Then
                    iSeme = 666
                End If
            End Try

            Return iSeme
        End Function

        ''' <summary>
        ''' Builds the date-code table for RegistraChiave: distinct six-letter codes mapped to a day
        ''' offset from 0 to 9983 and a weekday from 0 to 6. Generation stops when weekday 7 is
        ''' reached, giving 9984 × 7 = 69,888 entries, the initial capacity.
        ''' </summary>
        Private Function priGeneraListaDate(iSeme As Integer) As Dictionary(Of String, String)
            Dim rndSequence As Random = New Random(iSeme)
            Dim dicDateList As Dictionary(Of String, String) = New Dictionary(Of String, String)(9984 * 7)

            Dim bytePrimoCarattere As Byte = CByte(AscW("G"))
            Dim byteUltimoCarattere As Byte = CByte(AscW("Z"))
            Dim byteCarattereO As Byte = CByte(AscW("O"))
            Dim byteCarattereS As Byte = CByte(AscW("S"))

            Dim byteGiornoOggi As Integer = 0
            Dim byteGiornoSettimana As Byte = 0

            Do
                Dim sCodice As String = String.Empty

                'Genero un numero casuale che corrisponde al valore decimale di un carattere
                'compreso tra G e Z pertanto due bytes contengono il range di valori
                Do
                    ' Letters run from G to Y without O and S, 17 candidates, none of them hex
                    ' digits, which is how RegistraChiave tells date codes apart.
                    Dim byteValore As Byte = CByte(rndSequence.Next(bytePrimoCarattere, byteUltimoCarattere))
                    If (byteValore <> byteCarattereO) And (byteValore <> byteCarattereS) And Not sCodice.Contains(Chr(byteValore)) Then
                        sCodice = sCodice & Chr(byteValore)
                    End If
                Loop While sCodice.Length <> 6

                ' A repeated code is dropped without advancing the offset.
                If Not dicDateList.ContainsKey(sCodice) Then
                    dicDateList.Add(sCodice, byteGiornoOggi.ToString("0000") & ";" & byteGiornoSettimana.ToString)
                    byteGiornoOggi += 1
                End If

                'Procedo con l'assegnazione del giorno della settimana
                If byteGiornoOggi = 9984 Then
                    'Ricomincio conta giorno da zero e incremento il numero della settimana
                    byteGiornoOggi = 0
                    ' After offsets 0–9983 the next weekday starts again at 0, so every weekday
                    ' has the full range.
                    byteGiornoSettimana += CByte(1)
                End If
                'Adesso, ho generato un codice con il corrispondente giorno nella settimana

            Loop While byteGiornoSettimana <> 7

            Return dicDateList
        End Function

        ''' <summary>
        ''' Writes the check-code table for the fallback seed 666 to the application's global
        ''' logger, one key-and-value line per entry.
        ''' </summary>
        Public Sub TestListaGiorni()
            Dim dicDateList As Dictionary(Of String, String) = Me.priGeneraListaGiorni(666)

            For Each sKey As String In dicDateList.Keys
                App.BaseApp.Current.GlobalLogger.AppendLine("clWasabi", sKey & " = " & dicDateList(sKey))
            Next
        End Sub

        ''' <summary>
        ''' Appends the date-code table for seed 666 to a fixed text file, one line per entry.
        ''' </summary>
        Public Sub TestListaDate()
            Dim dicDateList As Dictionary(Of String, String) = Me.priGeneraListaDate(666)

            Using swTest As New IO.StreamWriter("C:\TestListaDate.text", True)
                For Each sKey As String In dicDateList.Keys
                    swTest.WriteLine(sKey & " = " & dicDateList(sKey))
                Next
                swTest.Close()
            End Using
        End Sub

#Region "Gestione dati per registro"
        ''' <summary>
        ''' Carica dal registro di Windows la data di abbonamento di default nel caso in cui
        ''' il prodotto supporta lo slittamento del periodo di abbonamento registrato nella chiave
        ''' pertanto, l'app viene registrata come "PRO" e non con il vero nome di prodotto
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function priLoadFromRegistry() As Boolean
            ' Returns True only when a parseable date was read; every other outcome leaves
            ' WADataAbbInizioDefault at Date.MinValue.
            Dim boReturn As Boolean = False
            Dim sData As String = String.Empty

            Try
                ' The key path, company and product name plus " PRO", and the value name must
                ' match priSaveToRegistry. GetValue returns Nothing when the key is missing and
                ' the empty default when only the value is missing; both end as unset.
                Dim objDefaultValue As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\" & My.Application.Info.CompanyName & _
                                                                                  "\" & My.Application.Info.ProductName & " PRO", "SetupDate", String.Empty)

                If objDefaultValue IsNot Nothing Then
                    sData = objDefaultValue.ToString
                End If

                If sData <> String.Empty Then
                    ' IsDate and CDate parse with the current culture, matching the ToString used
                    ' when saving.
                    If IsDate(sData) Then
                        Me.WADataAbbInizioDefault = CDate(sData)
                        boReturn = True
                    Else
                        sData = String.Empty
                    End If
                End If
            Catch ex As Exception
                sData = String.Empty
            Finally
                ' The Finally covers missing, unparseable and exception cases together.
                If sData = String.Empty Then
                    Me.WADataAbbInizioDefault = Date.MinValue
                End If
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Salva sul registro di Windows la data di abbonamento di default nel caso in cui
        ''' il prodotto supporta lo slittamento del periodo di abbonamento registrato nella chiave
        ''' pertanto, l'app viene registrata come "PRO" e non con il vero nome di prodotto
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function priSaveToRegistry() As Boolean
            ' Writes WADataAbbInizioDefault under the current user's key, creating the key if
            ' needed. Date.MinValue is written as an empty string so priLoadFromRegistry reads it
            ' back as unset. Exceptions are swallowed and give False, which callers ignore.
            Dim boReturn As Boolean = False
            Dim Product As String

            Try
                Product = "HKEY_CURRENT_USER\Software\" & My.Application.Info.CompanyName & "\" & My.Application.Info.ProductName
                Product &= " PRO"

                If Me.WADataAbbInizioDefault = Date.MinValue Then
                    Microsoft.Win32.Registry.SetValue(Product, "SetupDate", String.Empty)
                Else
                    Microsoft.Win32.Registry.SetValue(Product, "SetupDate", Me.WADataAbbInizioDefault.ToString)
                End If

                boReturn = True
            Catch ex As Exception
                'boReturn e' gia' false
            End Try

            Return boReturn
        End Function

#End Region

#End Region
#Region "Proprieta' della chiave Wasabi"
        ''' <summary>
        ''' Like the other key properties: Nothing when no row is selected, DBNull becomes an empty
        ''' string through ToString, and the setter does nothing without a selected row.
        ''' </summary>
        Public Property WANominativo() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("Nominativo").ToString
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As String)
                If iIndiceChiave >= 0 Then
                    tableChiavi.Rows(iIndiceChiave).Item("Nominativo") = Value
                End If
            End Set
        End Property

        Public Property WARagioneSociale() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("RagioneSociale").ToString
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As String)
                If iIndiceChiave >= 0 Then
                    tableChiavi.Rows(iIndiceChiave).Item("RagioneSociale") = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only customer code of the selected key; SaveFileChiaviServer fills it, NuovaChiave
        ''' leaves it empty.
        ''' </summary>
        Public ReadOnly Property WACodiceCliente() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("CodiceCliente").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' MAC stored in the selected key; no shown code compares it with PCMAC.
        ''' </summary>
        Public ReadOnly Property WAMAC() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("MAC").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public ReadOnly Property WASeriale() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("Seriale").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Product code of the selected key; CheckChiave looks it up in CPList to compare release
        ''' dates.
        ''' </summary>
        Public Property WACodiceProdotto() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("CodiceProdotto").ToString
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If (iIndiceChiave >= 0) Then
                    tableChiavi.Rows(iIndiceChiave).Item("CodiceProdotto") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The access code feeds the expected Wasabi code and both table seeds, so changing its
        ''' format changes every derived code.
        ''' </summary>
        Public ReadOnly Property WACodiceAccesso() As String
            Get
                If (iIndiceChiave >= 0) Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("CodiceAccesso").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Stored activation code; set by RegistraChiave and compared in CheckChiave.
        ''' </summary>
        Public ReadOnly Property WACodiceWasabi() As String
            Get
                If iIndiceChiave >= 0 Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("CodiceWasabi").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Maps each hex digit of sCodiceBase through sCifre, using the digit's value as row and
        ''' its position among the hex digits as column. For 40AB-… the first cells read are
        ''' sCifre(4,0), sCifre(0,1), sCifre(10,2) and sCifre(11,3); the hyphen is copied. Digits
        ''' are upper-cased one by one, so lowercase GUID text maps the same way.
        ''' </summary>
        Private Function priCreateWasabiREAL(sCodiceBase As String) As String
            Dim sReturn As String = String.Empty

            'Creo il codice
            Dim iLunghezza As Integer = sCodiceBase.Length - 1
            Dim iContatoreCifra As Integer = 0

            For sCifra As Integer = 0 To iLunghezza
                Dim sCarattere As String = sCodiceBase.Substring(sCifra, 1).ToUpper
                Dim sElemento As String = String.Empty

                Select Case sCarattere
                    Case "0"
                        sElemento = sCifre(0, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "1"
                        sElemento = sCifre(1, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "2"
                        sElemento = sCifre(2, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "3"
                        sElemento = sCifre(3, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "4"
                        sElemento = sCifre(4, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "5"
                        sElemento = sCifre(5, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "6"
                        sElemento = sCifre(6, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "7"
                        sElemento = sCifre(7, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "8"
                        sElemento = sCifre(8, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "9"
                        sElemento = sCifre(9, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "A"
                        sElemento = sCifre(10, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "B"
                        sElemento = sCifre(11, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "C"
                        sElemento = sCifre(12, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "D"
                        sElemento = sCifre(13, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "E"
                        sElemento = sCifre(14, iContatoreCifra)
                        iContatoreCifra += 1
                    Case "F"
                        sElemento = sCifre(15, iContatoreCifra)
                        iContatoreCifra += 1
                    ' Hyphens are copied without advancing the column, so the output keeps the
                    ' input's hyphen positions.
                    Case "-"
                        sElemento = sCarattere
                    ' Any other character becomes ? and does not use up a column.
                    Case Else
                        sElemento = "?"
                End Select

                sReturn &= sElemento
            Next

            Return sReturn
        End Function

        ''' <summary>
        ''' The code a correct activation must equal, recomputed on every read from the selected
        ''' key's access code.
        ''' </summary>
        Private ReadOnly Property WACodiceWasabiREAL() As String
            Get
                'Al codice base si aggiungono delle quote fisse
                Dim sCodiceBase As String = Me.WACodiceAccesso()
                Return priCreateWasabiREAL(sCodiceBase)
            End Get
        End Property

        Public ReadOnly Property WAVersione() As String
            Get
                If iIndiceChiave >= 0 Then
                    Return tableChiavi.Rows(iIndiceChiave).Item("VersioneWasabi").ToString
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Falls back to 10, the starting value of new keys, when no row is selected.
        ''' </summary>
        Public ReadOnly Property WATentativi() As Integer
            Get
                If iIndiceChiave >= 0 Then
                    Return CInt(tableChiavi.Rows(iIndiceChiave).Item("Tentativi"))
                Else
                    Return 10
                End If
            End Get
        End Property

        ''' <summary>
        ''' A missing creation date reads as now, which counts as later than the fixed cutoff in the
        ''' expiry rules.
        ''' </summary>
        Public ReadOnly Property WADataCreazione() As Date
            Get
                If iIndiceChiave >= 0 Then
                    If Not tableChiavi.Rows(iIndiceChiave).IsNull("DataCreazione") Then
                        Return CDate(tableChiavi.Rows(iIndiceChiave).Item("DataCreazione"))
                    Else
                        Return Now
                    End If
                Else
                    Return Now
                End If
            End Get
        End Property

        ''' <summary>
        ''' A missing start reads as Date.MinValue, which is never later than now, so the start
        ''' check in CheckChiave passes for it.
        ''' </summary>
        Public ReadOnly Property WADataAbbInizio() As Date
            Get
                If iIndiceChiave >= 0 Then
                    If Not tableChiavi.Rows(iIndiceChiave).IsNull("DataAbbInizio") Then
                        Return CDate(tableChiavi.Rows(iIndiceChiave).Item("DataAbbInizio"))
                    Else
                        Return Date.MinValue
                    End If
                Else
                    Return Date.MinValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Plain accessor for the in-memory trial start; assigning it does not write the registry,
        ''' so callers call priSaveToRegistry when it must persist.
        ''' </summary>
        Public Property WADataAbbInizioDefault() As DateTime
            Get
                Return dtWADataAbbInizioDefault
            End Get
            Set(value As DateTime)
                dtWADataAbbInizioDefault = value
            End Set
        End Property

        ''' <summary>
        ''' Plain accessor; NuovaChiave reads it and EstendiPeriodo overwrites it.
        ''' </summary>
        Public Property WAGiorniProva() As Integer
            Get
                Return iWAGiorniProva
            End Get
            Set(value As Integer)
                iWAGiorniProva = value
            End Set
        End Property

        ''' <summary>
        ''' Expiry of the selected key. Demo keys and 1.5.0 keys return the stored DataAbbScadenza;
        ''' other non-demo keys recompute it from the start date with the same rule RegistraChiave
        ''' uses, so their stored value is not read.
        ''' </summary>
        Public ReadOnly Property WADataAbbScadenza() As Date
            Get
                Dim dRitorno As DateTime = Date.MinValue

                If iIndiceChiave >= 0 Then
                    If Not Me.WADemo Then
                        'Vado a valutare la versione della chiave
                        Select Case Me.WAVersione
                            Case "1.5.0"
                                'Per la versione 1.5.0 e successive, la data e' scritta direttamente dentro la chiave
                                'e non piu' generata con l'algoritmo storico che e' stato eliminato proprio per semplificare
                                'l'aggiornamento automaico
                                dRitorno = CDate(tableChiavi.Rows(iIndiceChiave).Item("DataAbbScadenza"))
                            Case Else
                                'Versione fino alla 1.4.3:
                                'Verifico che le date di abbonamento siano maggiori del 11/06/2011, 
                                'in quanto per le chiavi installate fino a tale data, 
                                'la data di scadenza di rinnovo e' di un solo anno
                                Dim dtAbbDataInizio As DateTime = Me.WADataAbbInizio
                                Dim dtResult As DateTime = Date.MinValue

                                ' A start at 08:00 on some day with GiorniRestanti 0 gives
                                ' 23:59:59 on the day 365 days later; before the fixed cutoff the
                                ' expiry is 23:59:59 on 31 December of the start year.
                                If dtAbbDataInizio >= #6/11/2011# Or Me.WADataCreazione >= #6/11/2011# Then
                                    dtAbbDataInizio = DateAdd(DateInterval.Day, Me.WAGiorniRestanti, dtAbbDataInizio)
                                    dtResult = New DateTime(dtAbbDataInizio.Year, dtAbbDataInizio.Month, dtAbbDataInizio.Day, 23, 59, 59)
                                    dtResult = dtResult.AddDays(365)
                                Else
                                    dtResult = New DateTime(dtAbbDataInizio.Year, 12, 31, 23, 59, 59)
                                End If
                                dRitorno = dtResult

                        End Select
                    Else
                        ' Demo expiry comes only from the stored column written by NuovaChiave.
                        dRitorno = CDate(tableChiavi.Rows(iIndiceChiave).Item("DataAbbScadenza"))
                    End If
                Else
                    dRitorno = Date.MinValue
                End If

                Return dRitorno
            End Get
        End Property

        ''' <summary>
        ''' Builds the user-facing subscription text from the remaining time, picking wording by key
        ''' type, version and how close the expiry is.
        ''' </summary>
        Public ReadOnly Property WADescrizioneAbbonamento() As String
            Get
                Dim sDescrizione As String = String.Empty
                ' The remaining days are computed once, and every threshold below compares against
                ' this value.
                Dim dGiorniRestanti As Double = Me.GiorniRestanti

                If (Me.WADemo = False) Then
                    'Chiave "real"
                    Select Case Me.WAVersione()
                        Case "1.5.0"
                            'Chiave SERVER
                            sDescrizione = "Chiave server che consente ai client in licenza a {0} di installare tutti gli aggiornamenti rilasciati da Jallavik dalla data {1:d} alla data {2:d}. " & Environment.NewLine
                            sDescrizione = String.Format(sDescrizione, Me.WARagioneSociale, Me.WADataAbbInizio, Me.WADataAbbScadenza)
                        Case Else
                            'Chiave fino alla 1.4.3

                            If dGiorniRestanti > 61 Then

                                ' More than 61 days left gives the plain validity message with
                                ' both dates; 61 or fewer take the countdown wording below.
                                sDescrizione = App.BaseApp.GetStringFormat("Il codice di sblocco non sarà più richiesto per tutti i futuri aggiornamenti del prodotto che saranno rilasciati da Jallavik dalla data {0} alla data {1}.",
                                                                   Format(Me.WADataAbbInizio, "dd/MM/yyyy"),
                                                                   Format(Me.WADataAbbScadenza, "dd/MM/yyyy")
                                )
                            ElseIf dGiorniRestanti <= 0 Then
                                sDescrizione = App.BaseApp.GetStringFormat("La licenza di aggiornamento è scaduta in data {0}. Gli aggiornamenti automatici sono stati disabilitati.",
                                                                   Format(Me.WADataAbbScadenza, "dd/MM/yyyy")
                                )
                            Else
                                'La chiave rimarra attiva per meno di 61 giorni
                                Dim sGiorniRimanenti As String = String.Empty

                                ' CInt rounds to the nearest integer, so 2.6 days reads as 3 days
                                ' and 2.4 as 2.
                                If dGiorniRestanti >= 2 Then
                                    sGiorniRimanenti = App.BaseApp.GetStringFormat("entro {0} giorni", CInt(dGiorniRestanti))
                                ElseIf dGiorniRestanti >= 1 And dGiorniRestanti < 2 Then
                                    sGiorniRimanenti = App.BaseApp.GetString("entro 1 giorno")
                                ElseIf dGiorniRestanti > 0 And dGiorniRestanti < 1 Then
                                    ' Under one day the wording switches to hours, from a fresh
                                    ' difference; 0.5 days is about 12 hours, and under 2 hours
                                    ' reads as within this hour.
                                    Dim tsTempo As TimeSpan = Me.WADataAbbScadenza().Subtract(Now)
                                    If (tsTempo.TotalHours < 2) Then
                                        sGiorniRimanenti = App.BaseApp.GetString("entro quest'ora")
                                    Else
                                        sGiorniRimanenti = App.BaseApp.GetStringFormat("entro {0} ore", CInt(tsTempo.TotalHours))
                                    End If
                                Else
                                    sGiorniRimanenti = App.BaseApp.GetString("Adesso").ToLowerInvariant
                                End If

                                ' GetStringFormat and GetString are the application's text helpers
                                ' that fill the placeholders.
                                sDescrizione = App.BaseApp.GetStringFormat("Gli aggiornamenti automatici saranno disabilitati {0}.",
                                           sGiorniRimanenti
                           )
                            End If
                    End Select
                Else
                    'Chiave "temporanea/demo"
                    '"Gli aggiornamenti automatici saranno disabilitati fra x ore"
                    Dim sGiorniRimanenti As String = String.Empty
                    ' The demo branch uses the same countdown ladder as the real-key branch,
                    ' without the 61-day message.
                    If dGiorniRestanti >= 2 Then
                        sGiorniRimanenti = App.BaseApp.GetStringFormat("entro {0} giorni", CInt(dGiorniRestanti))

                    ElseIf dGiorniRestanti >= 1 And dGiorniRestanti < 2 Then
                        sGiorniRimanenti = App.BaseApp.GetString("entro 1 giorno")
                    ElseIf dGiorniRestanti > 0 And dGiorniRestanti < 1 Then
                        Dim tsTempo As TimeSpan = Me.WADataAbbScadenza().Subtract(Now)
                        If (tsTempo.TotalHours < 2) Then
                            sGiorniRimanenti = App.BaseApp.GetString("entro quest'ora")
                        Else
                            sGiorniRimanenti = App.BaseApp.GetStringFormat("entro {0} ore", CInt(tsTempo.TotalHours))
                        End If
                    Else
                        sGiorniRimanenti = App.BaseApp.GetString("Adesso").ToLowerInvariant
                    End If

                    sDescrizione = App.BaseApp.GetStringFormat("Attivare il prodotto {0} per poter continuare ad usare il software.",
                                                   sGiorniRimanenti
                                )
                End If

                Return sDescrizione
            End Get
        End Property

        ''' <summary>
        ''' Any conversion error in the Demo column reads as False, so a damaged row is treated as a
        ''' real key.
        ''' </summary>
        Public ReadOnly Property WADemo() As Boolean
            Get
                Dim boReturn As Boolean = False
                Try
                    If iIndiceChiave >= 0 Then
                        If Not tableChiavi.Rows(iIndiceChiave).IsNull("Demo") Then
                            boReturn = CBool(tableChiavi.Rows(iIndiceChiave).Item("Demo"))
                        End If
                    End If
                Catch ex As Exception
                    boReturn = False
                End Try

                Return boReturn
            End Get
        End Property

        ''' <summary>
        ''' Extra subscription days of the selected key; 0 when missing or unreadable, which adds
        ''' nothing to the start date.
        ''' </summary>
        Public ReadOnly Property WAGiorniRestanti() As Integer
            Get
                Dim iReturn As Integer = 0

                Try
                    If iIndiceChiave >= 0 Then
                        If Not tableChiavi.Rows(iIndiceChiave).IsNull("GiorniRestanti") Then
                            iReturn = CInt(tableChiavi.Rows(iIndiceChiave).Item("GiorniRestanti"))
                        End If
                    End If
                Catch ex As Exception
                    iReturn = 0
                End Try

                Return iReturn
            End Get
        End Property
#End Region

#Region "Proprieta di supporto della DLL"
        ''' <summary>
        ''' Set only by InitCodiciProdotto; EstendiPeriodo refuses to run when it is False.
        ''' </summary>
        Public ReadOnly Property WASupportoChiaveTemporanea() As Boolean
            Get
                Return Me.boWASupportoChiaveTemporanea
            End Get
        End Property

        ''' <summary>
        ''' Set only by InitCodiciProdotto; CheckChiave() runs the demo check only when it is True.
        ''' </summary>
        Public ReadOnly Property WASupportoChiaveDemo() As Boolean
            Get
                Return Me.boWASupportoChiaveDemo
            End Get
        End Property
#End Region

#Region "Proprieta' del PC"
        ''' <summary>
        ''' The MAC is read once per instance and then served from sPCMAC.
        ''' </summary>
        Public ReadOnly Property PCMAC() As String
            Get
                If sPCMAC Is Nothing Then
                    sPCMAC = priGetMACAddress().ToString
                End If
                Return sPCMAC
            End Get
        End Property

        ''' <summary>
        ''' The serial is initialised to an empty string on first read; NuovaChiave stores it in the
        ''' Seriale column.
        ''' </summary>
        Public ReadOnly Property PCSeriale() As String
            Get
                If sPCSeriale Is Nothing Then
                    sPCSeriale = String.Empty
                End If
                Return sPCSeriale
            End Get
        End Property
#End Region

#Region "Proprieta' relative ai codici prodotto"

        ''' <summary>
        ''' Product code of the installed application; compared in CheckChiave, used for remote
        ''' filtering and written into new keys.
        ''' </summary>
        Public Property CPAttuale() As clCodiceProdotto
            Get
                Return cCPAttuale
            End Get
            Set(ByVal Value As clCodiceProdotto)
                cCPAttuale = Value
            End Set
        End Property

        ''' <summary>
        ''' Sets CPAttuale from the local list; an unknown code sets it to Nothing.
        ''' </summary>
        Public Function SetCPAttuale(sCP As String) As clCodiceProdotto
            Me.CPAttuale = Me.CPList(sCP)
            Return Me.CPAttuale
        End Function

        ''' <summary>
        ''' Default indexer over the local product list. The getter returns Nothing for unknown
        ''' codes; the setter is Protected Friend, so outside code fills the list through SetCPList.
        ''' </summary>
        Default Public Property CPList(sCP As String) As clCodiceProdotto
            Get
                If dicCP.ContainsKey(sCP) Then
                    'Verifico la presenza del codice prodotto in questione
                    Return dicCP(sCP)
                Else
                    Return Nothing
                End If
            End Get
            Protected Friend Set(ByVal Value As clCodiceProdotto)
                ' An empty key is replaced by Value.ToString and the setter calls itself with that
                ' key; if that text is also empty, nothing is stored.
                If String.IsNullOrEmpty(sCP) And Value IsNot Nothing Then
                    'sCP e' vuoto, allora lo sistemo
                    sCP = Value.ToString
                    If Not String.IsNullOrEmpty(sCP) Then
                        Me.CPList(sCP) = Value
                    End If
                Else
                    ' Remove then Add replaces the stored product for an existing code.
                    If dicCP.ContainsKey(sCP) Then
                        'La chiave e' valorizzata e gia' presente, allora va aggiornata
                        dicCP.Remove(sCP)
                        dicCP.Add(sCP, Value)
                    Else
                        'La chiave non e' ancora presente pertanto la si aggiunge
                        dicCP.Add(sCP, Value)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Loads product rows, oldest release first, into the local list; returns False only if an
        ''' exception is thrown. The list is never cleared, so repeated calls add to and overwrite
        ''' earlier entries.
        ''' </summary>
        Public Function SetCPList(table As System.Data.DataTable) As Boolean
            Dim boReturn As Boolean = False
            Try
                If table IsNot Nothing Then
                    If table.Rows.Count > 0 Then
                        Dim dataView As System.Data.DataView

                        'Mi assicuro che la tabella sia ordinata dal codice piu' vecchio al codice piu' nuovo
                        table.DefaultView.Sort = " DataRilascio ASC "
                        ' Sorting the DefaultView also changes the caller's table view; ToTable
                        ' makes the sorted copy iterated below, so for a repeated code the newest
                        ' row is stored last and wins.
                        dataView = table.DefaultView
                        For Each rowCP As System.Data.DataRow In dataView.ToTable.Rows
                            'Prendo il codice prodotto
                            'Creo la classe clCodiceProdotto
                            Dim sCodiceProdotto As String = CStr(rowCP.Item("CodiceProdotto"))
                            Dim dtDataRilascio As DateTime = CDate(rowCP.Item("DataRilascio"))
                            Dim cpAggiornabile As New clCodiceProdotto(sCodiceProdotto, dtDataRilascio)
                            If Not rowCP.IsNull("ChangeLog") Then
                                cpAggiornabile.ChangeLog = CStr(rowCP.Item("ChangeLog"))
                            End If
                            If Not rowCP.IsNull("URL") Then
                                cpAggiornabile.URL = CStr(rowCP.Item("URL"))
                            End If
                            Me.CPList(sCodiceProdotto) = cpAggiornabile
                        Next
                    End If
                End If
                ' A Nothing or empty table still returns True, with the list unchanged.
                boReturn = True
            Catch ex As Exception
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Indexer over the remote list with the same empty-key and replace rules as CPList; it
        ''' does nothing until SetCPRemoteList has created the dictionary.
        ''' </summary>
        Public Property CPRemoteList(sCP As String) As clCodiceProdotto
            Get
                If dicRemoteCP IsNot Nothing Then
                    If dicRemoteCP.ContainsKey(sCP) Then
                        'Verifico la presenza del codice prodotto in questione
                        Return dicRemoteCP(sCP)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As clCodiceProdotto)
                If dicRemoteCP IsNot Nothing Then
                    If String.IsNullOrEmpty(sCP) And Value IsNot Nothing Then
                        'sCP e' vuoto, allora lo sistemo
                        sCP = Value.ToString
                        If Not String.IsNullOrEmpty(sCP) Then
                            dicRemoteCP(sCP) = Value
                        End If
                    Else
                        If dicRemoteCP.ContainsKey(sCP) Then
                            'La chiave e' valorizzata e gia' presente, allora va aggiornata
                            dicRemoteCP.Remove(sCP)
                            dicRemoteCP.Add(sCP, Value)
                        Else
                            'La chiave non e' ancora presente pertanto la si aggiunge
                            dicRemoteCP.Add(sCP, Value)
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the remote list from a table, keeping only products whose Tipo matches
        ''' CPAttuale. CPAttuale must be set first; otherwise the first comparison throws, the
        ''' exception is swallowed and False is returned with an empty list.
        ''' </summary>
        Public Function SetCPRemoteList(table As System.Data.DataTable) As Boolean
            Dim boReturn As Boolean = False
            Try
                ' A new dictionary on every call, so each load replaces the previous remote list
                ' instead of merging with it.
                Me.dicRemoteCP = New Dictionary(Of String, clCodiceProdotto)
                If table IsNot Nothing Then
                    If table.Rows.Count > 0 Then
                        Dim dataView As System.Data.DataView

                        'Mi assicuro che la tabella sia ordinata dal codice piu' vecchio al codice piu' nuovo
                        table.DefaultView.Sort = " DataRilascio ASC "
                        dataView = table.DefaultView
                        For Each rowCP As System.Data.DataRow In dataView.ToTable.Rows
                            'Prendo il codice prodotto
                            'Creo la classe clCodiceProdotto
                            Dim sCodiceProdotto As String = CStr(rowCP.Item("CodiceProdotto"))
                            Dim dtDataRilascio As DateTime = CDate(rowCP.Item("DataRilascio"))
                            Dim cpAggiornabile As New clCodiceProdotto(sCodiceProdotto, dtDataRilascio)
                            If Not rowCP.IsNull("ChangeLog") Then
                                cpAggiornabile.ChangeLog = CStr(rowCP.Item("ChangeLog"))
                            End If
                            If Not rowCP.IsNull("URL") Then
                                cpAggiornabile.URL = CStr(rowCP.Item("URL"))
                            End If
                            'Mi assicuro che il tipo di aggiornamento sia coerente
                            If cpAggiornabile.Tipo = Me.CPAttuale.Tipo Then
                                ' Products of a different type are dropped.
                                Me.CPRemoteList(sCodiceProdotto) = cpAggiornabile
                            Else
                                cpAggiornabile = Nothing
                            End If
                        Next
                    End If
                End If
                boReturn = True
            Catch ex As Exception
            End Try

            Return boReturn
        End Function

        ''' <summary>
        ''' Variant for callers holding an Object: it passes a fresh empty list, so the remote list
        ''' is always scanned, and the description text is placed in sElencoCP as well as returned.
        ''' </summary>
        Public Function GetCPRemoteNeed(ByRef sElencoCP As Object) As String
            'Lista di codici prodotto
            Dim lisCodici As List(Of clCodiceProdotto) = New List(Of clCodiceProdotto)

            ' lisCodici is typed as a List, so this calls the List overload, not this one.
            sElencoCP = Me.GetCPRemoteNeed(lisCodici)

            Return CStr(sElencoCP)
        End Function

        ''' <summary>
        ''' Fills an empty list with remote products newer than CPAttuale, using clCodiceProdotto's
        ''' comparison, and returns one ToHumanReadable line per product. A list passed in non-empty
        ''' is described as given. Scanning requires SetCPRemoteList to have run.
        ''' </summary>
        Public Function GetCPRemoteNeed(ByRef lisElencoCP As List(Of clCodiceProdotto)) As String
            Dim sbDescrizione As StringBuilder = New StringBuilder(512)
            If lisElencoCP.Count = 0 Then
                For Each cpSingle As clCodiceProdotto In Me.dicRemoteCP.Values
                    If cpSingle > CPAttuale Then
                        lisElencoCP.Add(cpSingle)
                    End If
                Next
            End If

            For Each cpSingle As clCodiceProdotto In lisElencoCP
                sbDescrizione.AppendLine(cpSingle.ToHumanReadable)
            Next

            Return sbDescrizione.ToString()
        End Function

#End Region

#Region "Gestione errori"
        ''' <summary>
        ''' Errors accumulate: each assignment appends on a new line, and assigning an empty value
        ''' clears the text. Only this class can assign it.
        ''' </summary>
        Public Property LastError() As String
            Get
                Return sLastError
            End Get
            Private Set(ByVal Value As String)
                If String.IsNullOrEmpty(Value) Then
                    sLastError = String.Empty
                Else
                    If String.IsNullOrEmpty(sLastError) Then
                        sLastError = Value
                    Else
                        sLastError &= System.Environment.NewLine & Value
                    End If
                End If
            End Set
        End Property
#End Region

#Region "Inizializzazione prodotto"
        ''' <summary>
        ''' Sets the key folder and file under the common application data folder, chooses the
        ''' support flags for the product, then loads the local product list. It must run before
        ''' loading or saving keys.
        ''' </summary>
        Public Function InitCodiciProdotto() As Boolean

            'Creo il percorso di Wasabi
            sPercorsoWasabi = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' Two particular internal codes get their own folder names, file extensions and
            ' support flags; every other code keeps both flags at False.
            If App.BaseApp.Current.ProductInternalCode = "CEMFUL" Then
                sPercorsoWasabi &= "\Jallavik s.r.l\Wasabi\1.0\JallavikMacchine"

                sNomeFileWasabi = sPercorsoWasabi & "\Wasabi.was"
                boWASupportoChiaveTemporanea = True
                boWASupportoChiaveDemo = True
            ElseIf App.BaseApp.Current.ProductInternalCode = "ADRFUL" Then
                sPercorsoWasabi &= "\Jallavik s.r.l\Wasabi\1.0\JallavikADR"

                sNomeFileWasabi = sPercorsoWasabi & "\Wasabi.wbk"
                boWASupportoChiaveTemporanea = True
                boWASupportoChiaveDemo = False
            Else
                ' Other products use their internal code as the folder name and the .was
                ' extension.
                sPercorsoWasabi &= "\Jallavik s.r.l\Wasabi\1.0\" & App.BaseApp.Current.ProductInternalCode
                sNomeFileWasabi = sPercorsoWasabi & "\Wasabi.was"
            End If

            ' The return value is that of SetCPList.
            Return SetCPList(Me.LocaleList)
        End Function

        ''' <summary>
        ''' Returns the product-list table from the application's locale data set, creating it with
        ''' the expected columns when absent. LocaleDataSet must not be Nothing, because the
        ''' creation branch adds the new table to it.
        ''' </summary>
        Public ReadOnly Property LocaleList() As System.Data.DataTable
            Get
                Dim dataRemoteList As System.Data.DataTable
                Dim dataSet As System.Data.DataSet = App.BaseApp.Current.LocaleDataSet

                If dataSet IsNot Nothing AndAlso dataSet.Tables.Contains("RemoteList405") Then
                    dataRemoteList = dataSet.Tables("RemoteList405")
                Else 'Structure of RemoteList 
                    dataRemoteList = New DataTable("RemoteList405")
                    ' Adding the new table to the data set means later reads find it instead of
                    ' building another.
                    dataSet.Tables.Add(dataRemoteList)
                    With dataRemoteList.Columns
                        .Add(New System.Data.DataColumn("CodiceProdotto", GetType(String)))
                        ' The product-code column is limited to 20 characters and must not be
                        ' null.
                        .Item(0).MaxLength = 20
                        .Item(0).AllowDBNull = False
                        .Add(New System.Data.DataColumn("DataRilascio", GetType(Date)))
                        .Add(New System.Data.DataColumn("URL", GetType(String)))
                        .Add(New System.Data.DataColumn("ChangeLog", GetType(String)))
                    End With
                End If

                Return dataRemoteList
            End Get
        End Property
#End Region

    End Class
End Namespace
