' Exports one NormaRow and its RequisitoRow children as an EPUB archive. commandEPUBNorma unzips a
' template package into TempPath and fills an ePUBData with book metadata from the NormaRow. Each
' RequisitoRow becomes an ePUBTopic, plus an HTML page rendered from its RTF text. The topics form
' a tree under ePUBData.Root, nested by NodoDX through a stack kept on that root, and ePUBTopic's
' private collection keeps every node's Parent and Index in step. When SaveFile() runs with
' SuspendWriting off, content.opf, toc.ncx and the metadata plist are rewritten by replacing
' {placeholder} tokens with metadata and with manifest, spine and nav map built by walking the
' tree, and TempPath is zipped to FileName. Only the NormaRow branch calls Init, which unzips the
' template that the page template and the final rewrite read from TempPath.
Imports System.Text
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.IO
Imports System.Collections.ObjectModel
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets

Namespace Export.ePUB

    ''' <summary>
    ''' Exporter fed rows one at a time: a NormaRow sets up the package and Info metadata, each
    ''' RequisitoRow adds a topic and page, and the parameterless SaveFile writes the archive; Info,
    ''' TempPath and FileName are inherited from commandEPUB.
    ''' </summary>
    Public Class commandEPUBNorma
        Inherits commandEPUB
        Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter

#Region "Private Variables"

        ''' <summary>
        ''' Page template read from opf\empty.html on the first RequisitoRow that has text, then
        ''' reused for every later page of this instance.
        ''' </summary>
        Private sSingleTopicTemplate As String = String.Empty
        ''' <summary>
        ''' Becomes True only after the template archive unzipped without an exception, so a failed
        ''' Init is attempted again on the next NormaRow.
        ''' </summary>
        Private boInit As Boolean = False
        ''' <summary>
        ''' While True, SaveFile() returns True without writing anything; switching it back to False
        ''' through the property writes the archive.
        ''' </summary>
        Private boSuspendWriting As Boolean = False
        ''' <summary>
        ''' Created on the first valid ExportConfig assignment; while Nothing every lookup yields an
        ''' empty string.
        ''' </summary>
        Private dicExportConfig As Dictionary(Of String, String) = Nothing

#End Region 'Private Variables

#Region "Private Methods"

        ''' <summary>
        ''' Looks up sNormaTipo by primary key in the locale NormaTipo table and returns its DS
        ''' column as text. A missing row keeps the single-space default, and any exception from the
        ''' lookup is logged and also gives a single space, so callers never receive an empty
        ''' string.
        ''' </summary>
        Private Function priGetGenre(ByVal sNormaTipo As String) As String
            Dim sGenre As String = " "

            'recupero il genre dal dataset delle norme
            Try
                Dim nRow As DataRow = BaseApp.Current.LocaleDataSet.Tables("NormaTipo").Rows.Find(sNormaTipo)
                If nRow IsNot Nothing Then
                    sGenre = nRow("DS").ToString
                End If
            Catch ex As Exception
                sGenre = " "
                BaseApp.Current.GlobalLogger.Append("Export", 9, ex)
            End Try

            Return sGenre
        End Function

#End Region 'Private Methods

#Region "Public Methods"

        ''' <summary>
        ''' Unzips the default-norma.epub template from the application's Resources\EPUB folder into
        ''' TempPath until that succeeds once; after that it returns True without unzipping again,
        ''' so a second NormaRow does not overwrite pages and files already written.
        ''' </summary>
        Private Function Init() As Boolean
            If Not boInit Then
                Try
                    'creo tempdir
                    BLOBMan.UnZipFile(My.Application.Info.DirectoryPath & "\Resources\EPUB\default-norma.epub", TempPath)
                    'inizializzo tutto il materiale necessario x l'elaborazione
                    boInit = True
                Catch ex As Exception
                    boInit = False
                    BaseApp.Current.GlobalLogger.Append("Export", 9, ex)
                End Try
            End If
            Return boInit
        End Function

        ''' <summary>
        ''' Passes Nothing as the key value to the base command.
        ''' </summary>
        Public Sub New(ByVal name As String)
            MyBase.New(name, Nothing)
        End Sub

        Public Sub New(ByVal name As String, ByVal keyValue As Object, ParamArray childTables() As String)
            MyBase.New(name, keyValue, childTables)
        End Sub

        ''' <summary>
        ''' Shadows the base property. Only a change from True to False triggers SaveFile(), so
        ''' callers can add many rows while suspended and write once; assigning the current value
        ''' does nothing.
        ''' </summary>
        Public Shadows Property SuspendWriting As Boolean Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SuspendWriting
            Get
                Return boSuspendWriting
            End Get
            Set(value As Boolean)
                If boSuspendWriting <> value Then
                    boSuspendWriting = value
                    If Not boSuspendWriting Then SaveFile()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Always reports True to the interface; this exporter takes its rows through SaveFile(row)
        ''' one at a time.
        ''' </summary>
        Public ReadOnly Property OneByOne As Boolean Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter.OneByOne
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Getter with key "*" returns every stored key joined by commas in dictionary enumeration
        ''' order, e.g. keys "a" and "b" give "a,b"; any other key returns its value or an empty
        ''' string. Setter ignores empty keys and "*", so the wildcard can never be stored, and
        ''' overwrites an existing key.
        ''' </summary>
        Public Property ExportConfig(sKey As String) As String Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandExporter.ExportConfig
            Get
                Dim sValue As String = String.Empty
                If dicExportConfig IsNot Nothing AndAlso dicExportConfig.Count > 0 Then
                    If sKey = "*" Then
                        For Each item In dicExportConfig.Keys
                            ' The comma is added only once sValue already holds a key, so the
                            ' result has no leading separator.
                            If Not String.IsNullOrEmpty(sValue) Then
                                sValue &= "," & item
                            Else
                                sValue = item
                            End If
                        Next
                    Else
                        ' TryGetValue sets sValue to Nothing on a miss, so it is reset to keep the
                        ' empty-string return.
                        If Not dicExportConfig.TryGetValue(sKey, sValue) Then sValue = String.Empty
                    End If
                End If
                Return sValue
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(sKey) AndAlso sKey <> "*" Then
                    ' Initial capacity 10; the dictionary grows beyond that as needed.
                    If dicExportConfig Is Nothing Then dicExportConfig = New Dictionary(Of String, String)(10)
                    If Not dicExportConfig.ContainsKey(sKey) Then
                        dicExportConfig.Add(sKey, value)
                    Else
                        dicExportConfig(sKey) = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Writes the archive in a fixed order: content.opf is rewritten first so its MD5 covers
        ''' the final file, both hashes are set before the plist template is filled because
        ''' SetiTunesMetadata inserts them, and empty.html and the plist are deleted only after use
        ''' so they are not zipped. Returns the ZipDirectory result, or True without writing while
        ''' suspended.
        ''' </summary>
        Public Overloads Function SaveFile() As Boolean Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SaveFile
            Dim boSaved As Boolean = False

            'se non sono in suspend writing salvo, altrimenti aspetto nuove entries
            If Not SuspendWriting Then
                'generate md5 hashes for content and cover image
                'replace relevant tags

                Dim md5Converter As New MD5CryptoServiceProvider
                ' SetContent walks the topic tree and picture list, so every row must have been
                ' added before this runs.
                Dim sContent As String = proLoadFile(TempPath & "\content.opf")
                Using sw As New StreamWriter(TempPath & "\content.opf", False, Encoding.UTF8)
                    sw.Write(Info.SetContent(sContent))
                End Using
                ' Hex MD5 without dashes, e.g. bytes 0A FF become "0A-FF" from BitConverter and
                ' then "0AFF"; letters are uppercase.
                Info.Hash = BitConverter.ToString(md5Converter.ComputeHash(BLOBMan.ConvertToByte(TempPath & "\content.opf"))).Replace("-", String.Empty)
                ' Hashes the cover present in TempPath at this point; proSaveDefaultCover writes
                ' OPF\cover.png only further down.
                Info.CoverHash = BitConverter.ToString(md5Converter.ComputeHash(BLOBMan.ConvertToByte(TempPath & "\opf\cover.png"))).Replace("-", String.Empty)

                'setto specifica di ncx
                Dim sTOC As String = proLoadFile(TempPath & "\toc.ncx")
                ' SetTOC also depends on the finished topic tree, numbering navPoints in
                ' depth-first order.
                Using sw As New StreamWriter(TempPath & "\toc.ncx", False, Encoding.UTF8)
                    sw.Write(Info.SetTOC(sTOC))
                End Using

                'setto metadata itunes
                Dim sMetadata As String = proLoadFile(TempPath & "\iTunesMetadata.plist")
                Using sw As New StreamWriter(TempPath & "\iTunesMetadata.plist", False, Encoding.UTF8)
                    sw.Write(Info.SetiTunesMetadata(sMetadata))
                End Using

                'salvo cover
                proSaveDefaultCover(TempPath & "\OPF\cover.png", Info.Title, Info.Description)

                'cancello iTunesMetadata.plist generato automaticamente
                IO.File.Delete(TempPath & "\iTunesMetadata.plist")
                ' empty.html is the page template; deleting it keeps it out of the archive, and
                ' sSingleTopicTemplate already holds its text for pages added by this instance.
                IO.File.Delete(TempPath & "\opf\empty.html")

                'chiudo e zippo file
                boSaved = BLOBMan.ZipDirectory(TempPath, FileName)
            Else
                ' Suspended: nothing is written, but success is reported so the caller keeps
                ' adding rows.
                boSaved = True
            End If

            Return boSaved
        End Function

        ''' <summary>
        ''' Dispatches on the row's runtime type: a NormaRow runs Init and fills Info, a
        ''' RequisitoRow becomes one topic and, when its DS text is not blank, one HTML page.
        ''' Returns False for Nothing, for any other row type, when Init fails or when the page
        ''' template cannot be loaded; a RequisitoRow without text returns True. The row variable is
        ''' never reassigned here.
        ''' </summary>
        Public Overloads Function SaveFile(ByRef row As System.Data.DataRow) As Boolean Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SaveFile
            Dim boSaved As Boolean = False

            If row IsNot Nothing Then
                If TypeOf row Is cemfuDataSet.NormaRow Then
                    'inizializzazione
                    If Init() Then
                        ' The TypeOf check above makes this conversion from DataRow succeed.
                        Dim nRowParent As cemfuDataSet.NormaRow = row

                        'recupera informazioni per info
                        Info.Artist = Application.CompanyName
                        ' Title falls back to a single space when CI is null, while Description
                        ' and Subject fall back to the genre from priGetGenre.
                        Info.Title = If(nRowParent.IsCINull, " ", nRowParent.CI)
                        Info.Genre = priGetGenre(nRowParent.Tipo)
                        Info.Description = If(nRowParent.IsDSNull, Info.Genre, nRowParent.DS)
                        Info.Subject = If(nRowParent.IsAreaNull, Info.Genre, nRowParent.Area)
                        ' The locale code is lowercased and doubled, e.g. Localizzazione "IT"
                        ' gives "it-it"; a null value gives that same "it-it".
                        Info.Language = If(nRowParent.IsLocalizzazioneNull, "it-it", nRowParent.Localizzazione.ToLowerInvariant & "-" & nRowParent.Localizzazione.ToLowerInvariant)
                        ' GUID and PubID get the same simplified GUID; {pubid} in content.opf and
                        ' in the plist both come from PubID.
                        Info.GUID = GetSimpleGUID(nRowParent.GUID)
                        Info.PubID = GetSimpleGUID(nRowParent.GUID)


                        ' Success means Init worked and metadata was set; pages arrive with later
                        ' RequisitoRow calls.
                        boSaved = True
                    End If
                ElseIf TypeOf row Is cemfuDataSet.RequisitoRow Then
                    'CREAZIONE PAGINE DINAMICHE DEFAULT
                    'recupero info riga
                    Dim nRowChild As cemfuDataSet.RequisitoRow = row

                    'controllo quali campi sono vuoti per creare vox titolo e ci
                    Dim sFileName As String = GetSimpleGUID(nRowChild.GUID) & ".html"
                    ' Title and CI are trimmed after entity replacement, so whitespace-only values
                    ' count as empty for the separator check.
                    Dim sTitle As String = If(nRowChild.IsTitoloNull, String.Empty, BaseApp.ReplaceHTMLEntities(nRowChild.Titolo).Trim)
                    Dim sCI As String = If(nRowChild.IsCINull, String.Empty, BaseApp.ReplaceHTMLEntities(nRowChild.CI).Trim)
                    ' The separator appears only when both parts are present: CI "1.2" and title
                    ' "Scope" give "1.2 - Scope", while CI alone gives "1.2".
                    Dim sTSep As String = If((sCI = String.Empty) Or (sTitle = String.Empty), String.Empty, " - ")
                    ' Null nested-set bounds become 0; a NodoDX of 0 is below any positive NodoDX
                    ' on the ancestor stack, so such a topic nests under the most recently added
                    ' topic.
                    Dim iNodoDX As Integer = If(nRowChild.IsNodoDXNull, 0, nRowChild.NodoDX)
                    Dim iNodoSX As Integer = If(nRowChild.IsNodoSXNull, 0, nRowChild.NodoSX)

                    ' Appended under Info.Root by comparing NodoDX with the ancestor stack, so
                    ' rows must arrive in the order that stack expects; the file name is the
                    ' simplified GUID plus ".html".
                    Dim nTopic As ePUBTopic = Info.AppendTopic(sCI & sTSep & sTitle, sFileName, iNodoDX, iNodoSX)
                    ' Keywords hold CI only and fill {keywords} in the page template.
                    nTopic.KeyWords = sCI

                    'recupera html per pagina da RTF
                    If Not nRowChild.IsDSNull AndAlso Not nRowChild.DS.Trim = String.Empty Then
                        'se no ho un template lo carico
                        If Me.sSingleTopicTemplate = String.Empty Then sSingleTopicTemplate = proLoadFile(Me.TempPath & "\opf\empty.html")

                        'controllo se ho il template
                        If sSingleTopicTemplate <> String.Empty Then
                            'recupero il testo
                            Dim sContent As String = nRowChild.DS

                            'setto contenuto della pagina
                            Dim sHTML As String = Info.SetPage(sSingleTopicTemplate, Me.SimpleHTMLFromRTF(sContent), nTopic)

                            'salvo file
                            boSaved = proSaveFile(nTopic, sHTML)
                        End If
                    Else
                        ' A topic without text keeps its place in the tree but gets no page: the
                        ' empty FileName leaves it out of manifest and spine, and its navPoint
                        ' links to its first descendant's page through RealPageFileName, or is not
                        ' written when no descendant has one.
                        nTopic.FileName = String.Empty
                        boSaved = True
                    End If
                End If
            End If

            ' Stays False when the page template is empty or proSaveFile reports failure.
            Return boSaved
        End Function

        ''' <summary>
        ''' Sets the destination and writes; with SuspendWriting on, only FileName changes.
        ''' </summary>
        Public Overloads Function SaveFile(sDestinationFileName As String) As Boolean Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SaveFile
            FileName = sDestinationFileName
            Return SaveFile()
        End Function

        ''' <summary>
        ''' Also stores the target DataSet in the inherited dsExternal before writing.
        ''' </summary>
        Public Overloads Function SaveFile(sDestinationFileName As String, ByRef dsDestination As DataSet) As Boolean Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SaveFile
            FileName = sDestinationFileName
            dsExternal = dsDestination
            Return SaveFile()
        End Function

        ''' <summary>
        ''' Keeps the current FileName and only replaces dsExternal before writing.
        ''' </summary>
        Public Overloads Function SaveFile(ByRef dsDestination As DataSet) As Boolean Implements Jallavik.DataObjects.Library.Interfaces.ICommandExporter.SaveFile
            dsExternal = dsDestination
            Return SaveFile()
        End Function

#End Region 'Public Methods

    End Class

    ''' <summary>
    ''' Holds book metadata, the topic tree and the picture list, and fills the template files'
    ''' {placeholder} tokens from them. The tree is walked depth first for manifest, spine and nav
    ''' map, so sibling order in Nodes is reading order.
    ''' </summary>
    Public Class ePUBData

#Region "Private vars"

        Private sArtist As String = String.Empty
        Private sTitle As String = String.Empty
        Private sDescription As String = String.Empty
        Private sSubject As String = String.Empty
        Private sGenre As String = String.Empty
        Private sCopyrights As String = String.Empty
        Private sGUID As String = String.Empty
        Private sPubID As String = String.Empty
        Private sHash As String = String.Empty
        Private sCoverHash As String = String.Empty
        ''' <summary>
        ''' Default used until a NormaRow supplies a locale.
        ''' </summary>
        Private sLanguage As String = "it-it"
        ''' <summary>
        ''' Kept with a trailing backslash and no leading one; copied into each topic appended while
        ''' it is set.
        ''' </summary>
        Private sSubFolder As String = String.Empty

        'posso avere un indice per ogni root
        Private cRoot As ePUBTopic = Nothing

        'lista immagini
        Private lisPictures As List(Of String) = Nothing

#End Region 'Private vars

#Region "Public Properties"

        Public Property Artist As String
            Get
                Return sArtist
            End Get
            Set(value As String)
                sArtist = value
            End Set
        End Property

        Public Property Title As String
            Get
                Return sTitle
            End Get
            Set(value As String)
                sTitle = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return sDescription
            End Get
            Set(value As String)
                sDescription = value
            End Set
        End Property

        Public Property Subject As String
            Get
                Return sSubject
            End Get
            Set(value As String)
                sSubject = value
            End Set
        End Property

        Public Property Genre As String
            Get
                Return sGenre
            End Get
            Set(value As String)
                sGenre = value
            End Set
        End Property

        Public Property Copyrights As String
            Get
                If sCopyrights = String.Empty Then sCopyrights = "Copyright " & Now.Year & " " & Artist
                Return sCopyrights
            End Get
            Set(value As String)
                sCopyrights = value
            End Set
        End Property

        Public Property GUID As String
            Get
                Return sGUID
            End Get
            Set(value As String)
                sGUID = value
            End Set
        End Property

        Public Property PubID As String
            Get
                Return sPubID
            End Get
            Set(value As String)
                sPubID = value
            End Set
        End Property

        ''' <summary>
        ''' Hex MD5 of content.opf set by SaveFile; read by SetiTunesMetadata for {hash}.
        ''' </summary>
        Public Property Hash As String
            Get
                Return sHash
            End Get
            Set(value As String)
                sHash = value
            End Set
        End Property

        ''' <summary>
        ''' Hex MD5 of the cover image, read by SetiTunesMetadata for {coverhash}.
        ''' </summary>
        Public Property CoverHash As String
            Get
                Return sCoverHash
            End Get
            Set(value As String)
                sCoverHash = value
            End Set
        End Property

        Public Property Language As String
            Get
                Return sLanguage
            End Get
            Set(value As String)
                sLanguage = value
            End Set
        End Property

        ''' <summary>
        ''' Normalised to no leading and one trailing backslash, e.g. "\img" becomes "img\", and the
        ''' folder is also added to the picture list as a marker so SetContent prefixes pictures
        ''' appended after it. An empty value adds an empty marker that resets the prefix, but only
        ''' if the list already exists.
        ''' </summary>
        Public Property SubFolder As String
            Get
                Return sSubFolder
            End Get
            Set(value As String)
                If value <> String.Empty Then
                    'subfolder deve iniziare senza \ e finire con \
                    If value.StartsWith("\") Then value = value.Substring(1)
                    If Not value.EndsWith("\") Then value &= "\"
                    Me.sSubFolder = value
                    If lisPictures Is Nothing Then lisPictures = New List(Of String)(10)
                    lisPictures.Add(sSubFolder)
                Else
                    Me.sSubFolder = String.Empty
                    If lisPictures IsNot Nothing Then lisPictures.Add(String.Empty)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Created on first access; the root itself never gets a manifest, spine or nav entry.
        ''' </summary>
        Public ReadOnly Property Root As ePUBTopic
            Get
                If cRoot Is Nothing Then
                    cRoot = New ePUBTopic
                End If
                Return cRoot
            End Get
        End Property

#End Region 'Public Properties

#Region "Public Methods"

        ''' <summary>
        ''' Ensures the extension starts with a dot, e.g. ("cover", "png") gives "cover.png", adds
        ''' the entry under the current subfolder marker and returns it so the caller can name the
        ''' file. An existing entry is added again.
        ''' </summary>
        Public Function AppendPicture(sName As String, sExt As String) As String
            Dim sEntry As String = String.Empty
            If Not sExt.StartsWith(".") Then sExt = "." & sExt
            If lisPictures Is Nothing Then lisPictures = New List(Of String)(10)
            sEntry = sName & sExt
            lisPictures.Add(sEntry)
            Return sEntry
        End Function

        ''' <summary>
        ''' Numbers the picture from the list size, which counts subfolder markers too: with two
        ''' entries already listed the name is "00003".
        ''' </summary>
        Public Function AppendPicture(sExt As String) As String
            If lisPictures Is Nothing Then lisPictures = New List(Of String)(10)
            Return AppendPicture((lisPictures.Count + 1).ToString("00000"), sExt)
        End Function

        ''' <summary>
        ''' Removes only the first matching entry; returns False if the list was never created or
        ''' lacks the entry.
        ''' </summary>
        Public Function RemovePicture(sEntry As String) As Boolean
            Dim boDone As Boolean = False

            'devo rimuovere dalla lista delle immagini
            If lisPictures IsNot Nothing AndAlso lisPictures.Contains(sEntry) Then
                lisPictures.Remove(sEntry)
                boDone = True
            End If

            Return boDone
        End Function

        ''' <summary>
        ''' The overloads without bounds set NodoDX and NodoSX to 0 and do not touch the root's
        ''' ancestor stack.
        ''' </summary>
        Public Function AppendTopic(sTitle As String, sFileName As String) As ePUBTopic
            Return AppendTopic(sTitle, sFileName, Me.Root)
        End Function

        ''' <summary>
        ''' A parent of Nothing appends to Root. The topic takes the SubFolder in effect at the time
        ''' of the call.
        ''' </summary>
        Public Function AppendTopic(sTitle As String, sFileName As String, nParent As ePUBTopic) As ePUBTopic
            Dim nTopic As New ePUBTopic(sTitle)
            nTopic.FileName = sFileName
            nTopic.SubFolder = SubFolder
            nTopic.NodoDX = 0
            nTopic.NodoSX = 0
            'aggiungo a parent 
            'se parent nothing aggiungo a cRoot
            If nParent Is Nothing Then
                Me.Root.AddChild(nTopic)
            Else
                nParent.AddChild(nTopic)
            End If
            Return nTopic
        End Function

        Public Function AppendTopic(sTitle As String, sFileName As String, iNodoDX As Integer, iNodoSX As Integer) As ePUBTopic
            Return AppendTopic(sTitle, sFileName, Me.Root, iNodoDX, iNodoSX)
        End Function

        ''' <summary>
        ''' Places the topic by nested-set right value, using nRoot.StackNodes as the chain of open
        ''' ancestors, which persists between calls. The top is popped while the new NodoDX is not
        ''' smaller than its own. The topic then becomes its child, or a direct child of nRoot once
        ''' the stack is empty, and is pushed. Example: A(DX 6), B(DX 3), C(DX 5) give A under root,
        ''' B under A, then B popped and C under A. Topics must arrive in left-value order; NodoSX
        ''' is stored but not compared.
        ''' </summary>
        Public Function AppendTopic(sTitle As String, sFileName As String, nRoot As ePUBTopic, iNodoDX As Integer, iNodoSX As Integer) As ePUBTopic
            Dim nTopic As New ePUBTopic(sTitle)
            nTopic.FileName = sFileName
            nTopic.SubFolder = SubFolder
            nTopic.NodoDX = iNodoDX
            nTopic.NodoSX = iNodoSX

            'aggiungo topic rispettando il nodo left/right
            Dim boAdded As Boolean = False
            Do
                If nRoot.StackNodes.Count = 0 Then
                    'stack nodi vuoto
                    'aggiungo rimanendo nello stesso livello e inserico in stack
                    nRoot.AddChild(nTopic)
                    nRoot.StackNodes.Push(nTopic)
                    boAdded = True
                Else
                    'se ho stack provo ad inserire pagina basandomi su nodeSX/nodeDX con nodi nello stack
                    Dim nParent As ePUBTopic = nRoot.StackNodes.Peek
                    ' A topic with an equal or higher right value cannot lie inside the top one,
                    ' so climb a level; the loop ends at the latest when the stack is empty.
                    If nTopic.NodoDX >= nParent.NodoDX Then
                        'risalgo il nodeparent e riprovo
                        nRoot.StackNodes.Pop()
                    Else
                        'aggiungo 
                        nParent.AddChild(nTopic)
                        nRoot.StackNodes.Push(nTopic)
                        boAdded = True
                    End If
                End If
            Loop Until boAdded

            Return nTopic
        End Function

        ''' <summary>
        ''' Replaces the plist tokens; {date} is today's local date as year-month-day with month and
        ''' day zero-padded. Hash and CoverHash must be set first, or their tokens become empty.
        ''' </summary>
        Public Function SetiTunesMetadata(sIN As String) As String
            Dim sContent As String = sIN
            'costruisco data
            Dim sDate As String = Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00")
            'replace dei valori base
            sContent = sContent.Replace("{artist}", Me.Artist)
            sContent = sContent.Replace("{title}", Me.Title)
            sContent = sContent.Replace("{genre}", Me.Genre)
            sContent = sContent.Replace("{date}", sDate)
            sContent = sContent.Replace("{pubid}", Me.PubID)
            sContent = sContent.Replace("{hash}", Me.Hash)
            sContent = sContent.Replace("{coverhash}", Me.CoverHash)
            'ritorno
            Return sContent
        End Function

        ''' <summary>
        ''' Replaces the metadata tokens, then builds {manifest} and {spine}. The manifest lists
        ''' ncx, topic pages in depth-first order, pictures, then cover page, cover image and
        ''' stylesheet; the spine lists the cover page, then the same topic order. Ids are "id_"
        ''' plus the file name, e.g. "ab.html" gives id_ab.html with href OPF/ plus the subfolder
        ''' plus "ab.html".
        ''' </summary>
        Public Function SetContent(sIN As String) As String
            Dim sContent As String = sIN
            'costruisco data
            Dim sDate As String = Now.Year & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00")
            'replace dei valori base
            sContent = sContent.Replace("{title}", Me.Title)
            sContent = sContent.Replace("{language}", Me.Language)
            sContent = sContent.Replace("{pubid}", Me.PubID)
            sContent = sContent.Replace("{subject}", Me.Subject)
            sContent = sContent.Replace("{description}", Me.Description)
            sContent = sContent.Replace("{artist}", Me.Artist)
            sContent = sContent.Replace("{date}", sDate)
            sContent = sContent.Replace("{copyrights}", Me.Copyrights)

            'costruisco manifest
            Dim sbManifest As New StringBuilder(1024)
            Dim sManifestString As String = "     <item id=""id_{0}"" href=""OPF/{1}"" media-type=""application/xhtml+xml"" />"

            'costruisco spine
            Dim sbSpine As New StringBuilder(1024)
            Dim sSpineString As String = "     <itemref idref=""id_{0}"" />"

            'default pages
            sbManifest.AppendLine("     <item id=""ncx"" href=""toc.ncx"" media-type=""application/x-dtbncx+xml"" />")
            sbSpine.AppendLine("     <itemref idref=""id_cover-page.xhtml"" />")

            'metto le pagine in contenuto
            priSetSBForContent(sbManifest, sbSpine, sManifestString, sSpineString, Me.Root)

            'metto entries per immagini
            If Me.lisPictures IsNot Nothing Then
                Dim sImageString As String = "     <item id=""id_{0}"" href=""OPF/{1}"" media-type=""image/{2}"" />"
                Dim sSubFolder As String = String.Empty
                ' Entries are read in insertion order: an empty entry clears the folder prefix,
                ' one ending in a slash or backslash sets it with backslashes turned into slashes,
                ' and any other entry is a picture under the current prefix.
                For Each sEntry In Me.lisPictures
                    If sEntry = String.Empty Then
                        'clean subfolder
                        sSubFolder = String.Empty
                    ElseIf (sEntry.EndsWith("/")) Or (sEntry.EndsWith("\")) Then
                        'sub folder
                        sSubFolder = sEntry.Replace("\", "/")
                    Else
                        ' The media type is the entry's last three characters, e.g. "00001.png"
                        ' gives image/png, and "jpg" is mapped to jpeg.
                        Dim sMediaType As String = Right(sEntry, 3)
                        'fix x jpeg
                        If sMediaType = "jpg" Then sMediaType = "jpeg"
                        'file
                        sbManifest.AppendFormat(sImageString, sEntry, sSubFolder & sEntry, sMediaType)
                        sbManifest.AppendLine()
                    End If
                Next
            End If

            'cover page and default css
            sbManifest.AppendLine("     <item id=""id_cover-page.xhtml"" href=""OPF/cover-page.xhtml"" media-type=""application/xhtml+xml"" />")
            sbManifest.AppendLine("     <item id=""id_cover.png"" href=""OPF/cover.png"" media-type=""image/png"" />")
            sbManifest.AppendLine("     <item id=""id_default.css"" href=""OPF/default.css"" media-type=""text/css"" />")

            'aggiungo tag padre e inserisco in testo
            sContent = sContent.Replace("{manifest}", sbManifest.ToString)
            sContent = sContent.Replace("{spine}", sbSpine.ToString)

            'ritorno
            Return sContent
        End Function

        ''' <summary>
        ''' Fills {title} and {navmap}; both counters are passed by reference so numbering runs
        ''' across the whole recursion, navPoint ids from 1 and play order from 1.
        ''' </summary>
        Public Function SetTOC(sIN As String) As String
            Dim sContent As String = sIN.Replace("{title}", Me.Title)

            'setto nav map
            Dim sbNavMap As New StringBuilder(1024)
            Dim sNavPointString As String = "<navPoint id=""navPoint-{0}"" playOrder=""{1}""><navLabel><text>{2}</text></navLabel><content src=""OPF/{3}""/>"

            Dim iOrder As Integer = 0
            Dim iPlayOrder As Integer = 1
            priSetSBForTOC(sbNavMap, sNavPointString, iOrder, iPlayOrder, Me.Root)

            'aggiungo al contenuto
            sContent = sContent.Replace("{navmap}", sbNavMap.ToString)

            Return sContent
        End Function

        ''' <summary>
        ''' Fills one page from the template: {title} gets the topic text, {css} its stylesheet,
        ''' {keywords} its keywords and {page} the converted body.
        ''' </summary>
        Public Function SetPage(sIN As String, sHTMLDiv As String, nTopic As ePUBTopic) As String
            Dim sContent As String = sIN.Replace("{title}", nTopic.Text).Replace("{css}", nTopic.CSS).Replace("{keywords}", nTopic.KeyWords).Replace("{page}", sHTMLDiv)

            Return sContent
        End Function

#End Region 'Public Methods

#Region "Private Methods"

        ''' <summary>
        ''' Pre-order walk: an invisible topic hides its whole subtree, the root is never written,
        ''' and a topic without FileName is skipped while its children are still visited. Each
        ''' written topic adds one manifest item and one spine itemref with the same id.
        ''' </summary>
        Private Sub priSetSBForContent(ByVal sbManifest As StringBuilder, ByVal sbSpine As StringBuilder, ByVal sManifestLine As String, ByVal sSpineLine As String, ByVal nTopic As ePUBTopic)
            If nTopic.Visible Then
                Dim sFileName As String = nTopic.FileName

                'se il topic corrente ha file lo segnalo nei contenuti
                If (nTopic IsNot cRoot) And (sFileName <> String.Empty) Then
                    'manifest
                    sbManifest.AppendFormat(sManifestLine, sFileName, nTopic.SubFolder & sFileName)
                    sbManifest.AppendLine()
                    'spine
                    sbSpine.AppendFormat(sSpineLine, sFileName)
                    sbSpine.AppendLine()
                End If

                'scorro figli
                For Each nChildNode In nTopic.Nodes
                    priSetSBForContent(sbManifest, sbSpine, sManifestLine, sSpineLine, CType(nChildNode, ePUBTopic))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Writes nested navPoints: each visible non-root topic with a page of its own or in a
        ''' descendant opens one, its children go inside it and it is closed after them. iOrder
        ''' grows for every navPoint; iPlayOrder grows only for topics with their own file. Example:
        ''' a chapter without file over page x.html gives navPoint-1 and navPoint-2, both with
        ''' playOrder 1 and both linking x.html, and the next page gets playOrder 2.
        ''' </summary>
        Private Sub priSetSBForTOC(ByVal sbNavMap As StringBuilder, ByVal sNavPoint As String, ByRef iOrder As Integer, ByRef iPlayOrder As Integer, ByVal nTopic As ePUBTopic)
            If nTopic.Visible Then
                'ottengo primo filename dal topic corrente
                Dim sFileName As String = nTopic.RealPageFileName

                ' The link combines this topic's subfolder with a file name that may come from a
                ' descendant.
                If (nTopic IsNot cRoot) And (sFileName <> String.Empty) Then
                    iOrder += 1
                    sbNavMap.AppendFormat(sNavPoint, iOrder, iPlayOrder, nTopic.Text, nTopic.SubFolder & sFileName)
                    If nTopic.FileName <> String.Empty Then iPlayOrder += 1
                    sbNavMap.AppendLine()
                End If

                For Each nChildNode In nTopic.Nodes
                    priSetSBForTOC(sbNavMap, sNavPoint, iOrder, iPlayOrder, CType(nChildNode, ePUBTopic))
                Next

                ' The same condition as the opening one, so only navPoints that were opened get
                ' closed; sFileName is unchanged by the recursion.
                If (nTopic IsNot cRoot) And (sFileName <> String.Empty) Then
                    sbNavMap.AppendLine("</navPoint>")
                End If
            End If
        End Sub

#End Region 'Private Methods

    End Class

    ''' <summary>
    ''' Tree node for one table-of-contents entry and its page; children sit in a private collection
    ''' that updates each child's Parent and Index on every change.
    ''' </summary>
    Public Class ePUBTopic

#Region "Private Class"

        ''' <summary>
        ''' Keeps _parent and _index consistent: inserting detaches the item from any previous
        ''' parent, and removing clears both fields. Being nested in ePUBTopic lets it set those
        ''' private fields.
        ''' </summary>
        Private Class ePUBTopicCollection
            Inherits Collection(Of ePUBTopic)

#Region "Constructor"

            Public Sub New(ByVal owner As ePUBTopic)
                _owner = owner
            End Sub

#End Region 'Constructor

#Region "Core Overrides"

            ''' <summary>
            ''' Removes from the end one item at a time so RemoveItem resets each child's parent and
            ''' index, which the base ClearItems would not do.
            ''' </summary>
            Protected Overrides Sub ClearItems()
                While Me.Count <> 0
                    Me.RemoveAt(Count - 1)
                End While
            End Sub

            ''' <summary>
            ''' Nothing throws. An item already under this owner is ignored, so Insert cannot
            ''' duplicate it or move it within the same parent. Otherwise the item leaves its old
            ''' parent and takes the index, and every item from that position on moves up by one;
            ''' e.g. inserting at 1 into [a,b,c] makes b 2 and c 3.
            ''' </summary>
            Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ePUBTopic)
                If item Is Nothing Then
                    Throw New ArgumentNullException("item")
                End If

                If item.Parent Is _owner Then
                    Exit Sub
                End If

                If item.Parent IsNot Nothing Then
                    item.Parent.Nodes.Remove(item)
                End If

                item._parent = _owner
                item._index = index

                Dim i As Integer = index
                Do While (i < Count)
                    Me(i)._index += 1
                    i += 1
                Loop

                MyBase.InsertItem(index, item)
            End Sub

            ''' <summary>
            ''' Clears the node's links and moves each later sibling's index down by one before the
            ''' base removal.
            ''' </summary>
            Protected Overrides Sub RemoveItem(ByVal index As Integer)
                Dim node As ePUBTopic = Me(index)

                node._parent = Nothing
                node._index = -1

                Dim i As Integer = index + 1
                Do While (i < Count)
                    Me(i)._index -= 1
                    i += 1
                Loop

                MyBase.RemoveItem(index)
            End Sub

            ''' <summary>
            ''' Replacing is a removal followed by an insert, so both run their parent and index
            ''' bookkeeping.
            ''' </summary>
            Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ePUBTopic)
                If item Is Nothing Then
                    Throw New ArgumentNullException("item")
                End If

                Me.RemoveAt(index)
                Me.InsertItem(index, item)
            End Sub

#End Region 'Core Overrides

#Region "Private Fields"

            Private _owner As ePUBTopic

#End Region 'Private Fields

        End Class

#End Region 'Private Class

#Region "Private Variables"

        Private _nodes As ePUBTopicCollection
        Private _parent As ePUBTopic
        Private _index As Integer = -1
        Private _text As String
        Private _filename As String = String.Empty
        Private _subfolder As String = String.Empty
        Private _css As String = "default.css"
        Private _visible As Boolean = True
        Private sKeyWords As String = String.Empty
        Private iNodoSX As Integer = 0
        Private iNodoDX As Integer = 0

        Private stNodes As Stack(Of ePUBTopic) = Nothing

#End Region 'Private Variables

#Region "Operators"

        ''' <summary>
        ''' Reference equality: two topics are equal only when they are the same object, and two
        ''' Nothing values compare equal.
        ''' </summary>
        Public Shared Operator =(ByVal n1 As ePUBTopic, ByVal n2 As ePUBTopic) As Boolean
            Return n1 Is n2
        End Operator

        Public Shared Operator <>(ByVal n1 As ePUBTopic, ByVal n2 As ePUBTopic) As Boolean
            Return Not n1 = n2
        End Operator

#End Region 'Operators

#Region "Public Properties"

        ''' <summary>
        ''' Typed as Collection(Of ePUBTopic) but backed by ePUBTopicCollection, so Add, Insert,
        ''' Remove and Clear through it run the parent and index bookkeeping.
        ''' </summary>
        Public Overridable ReadOnly Property Nodes() As Collection(Of ePUBTopic)
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>
        ''' Setting goes through the collections: the node is removed from its current parent and
        ''' added at the end of the new parent's Nodes, while Nothing only detaches it. Assigning
        ''' the current parent does nothing.
        ''' </summary>
        Public Property Parent() As ePUBTopic
            Get
                Return _parent
            End Get
            Set(ByVal value As ePUBTopic)
                If value Is _parent Then
                    Exit Property
                End If

                If _parent IsNot Nothing Then
                    _parent.Nodes.Remove(Me)
                End If

                If value IsNot Nothing Then
                    value.Nodes.Add(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' -1 while the node is detached, which includes a root.
        ''' </summary>
        Public ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property

        ''' <summary>
        ''' Nothing for the first child or a detached node.
        ''' </summary>
        Public ReadOnly Property PreviousNode() As ePUBTopic
            Get
                Dim i As Integer = Index
                If i > 0 Then
                    Return _parent.Nodes(i - 1)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Nothing for the last child or a detached node.
        ''' </summary>
        Public ReadOnly Property NextNode() As ePUBTopic
            Get
                Dim i As Integer = Index
                If i >= 0 Then
                    If i < _parent.Nodes.Count - 1 Then
                        Return _parent.Nodes(i + 1)
                    End If
                End If

                Return Nothing
            End Get
        End Property

        Public Overridable Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If _text <> value Then
                    _text = value
                End If
            End Set
        End Property

        Public Overridable Property FileName() As String
            Get
                Return _filename
            End Get
            Set(ByVal value As String)
                _filename = value
            End Set
        End Property

        ''' <summary>
        ''' Normalised for hrefs: backslashes become slashes, one leading slash is dropped and a
        ''' trailing slash is ensured, e.g. "\img\sub" gives "img/sub/".
        ''' </summary>
        Public Overridable Property SubFolder() As String
            Get
                Return _subfolder
            End Get
            Set(ByVal value As String)
                If value <> String.Empty Then
                    _subfolder = value.Replace("\", "/")
                    'substring se c'è \ all'inizio
                    If (_subfolder.StartsWith("/")) Then _subfolder = _subfolder.Substring(1)
                    'aggiungo sempre / alla fine
                    If Not _subfolder.EndsWith("/") Then _subfolder &= "/"
                Else
                    _subfolder = String.Empty
                End If
            End Set
        End Property

        Public Property CSS() As String
            Get
                Return _css
            End Get
            Set(ByVal value As String)
                _css = value
            End Set
        End Property

        ''' <summary>
        ''' Read by the manifest and TOC walks, where a hidden topic hides its subtree. AddChild
        ''' copies a hidden state to new children, but later changes here do not reach existing
        ''' children.
        ''' </summary>
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
            End Set
        End Property

        ''' <summary>
        ''' The topic's own FileName, or else the first non-empty one found depth first among its
        ''' descendants regardless of their Visible flag; empty if there is none.
        ''' </summary>
        Public Overridable ReadOnly Property RealPageFileName As String
            Get
                Return priSearchFileName(Me)
            End Get
        End Property

#End Region 'Public Properties

#Region "New Proprieties"

        Public Overridable Property KeyWords As String
            Get
                Return sKeyWords
            End Get
            Set(value As String)
                sKeyWords = value
            End Set
        End Property

        ''' <summary>
        ''' Stored with the topic but not compared when ePUBData places topics.
        ''' </summary>
        Public Property NodoSX As Integer
            Get
                Return iNodoSX
            End Get
            Set(value As Integer)
                iNodoSX = value
            End Set
        End Property

        ''' <summary>
        ''' Nested-set right value: AppendTopic places a topic under the nearest stack entry whose
        ''' value is greater.
        ''' </summary>
        Public Property NodoDX As Integer
            Get
                Return iNodoDX
            End Get
            Set(value As Integer)
                iNodoDX = value
            End Set
        End Property

        ''' <summary>
        ''' Created on first use; ePUBData.AppendTopic keeps its chain of open ancestors here, on
        ''' the root it is given.
        ''' </summary>
        Public ReadOnly Property StackNodes As Stack(Of ePUBTopic)
            Get
                If stNodes Is Nothing Then stNodes = New Stack(Of ePUBTopic)
                Return stNodes
            End Get
        End Property

        ''' <summary>
        ''' Always False, even for topics without children.
        ''' </summary>
        Public Overridable ReadOnly Property IsLeaf() As Boolean
            Get
                Return False
            End Get
        End Property

#End Region 'New Proprieties

#Region "Costructor"

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        ''' <summary>
        ''' The collection is created with this node as owner, which every child's Parent will point
        ''' to.
        ''' </summary>
        Public Sub New(ByVal text As String)
            _text = text
            _nodes = New ePUBTopicCollection(Me)
        End Sub

#End Region 'Costructor

#Region "Public Methods"

        Public Overrides Function ToString() As String
            Return Text
        End Function

        ''' <summary>
        ''' Ignores a child already held here; a child of another topic is moved here by the
        ''' collection. A hidden parent hides the new child at the time it is added.
        ''' </summary>
        Public Overridable Sub AddChild(nChild As ePUBTopic)
            If Not Nodes.Contains(nChild) Then
                Nodes.Add(nChild)
                If Not Visible Then nChild.Visible = False
            End If
        End Sub

        ''' <summary>
        ''' Works like AddChild at a given position; an iIndex below 0 or above Count makes
        ''' Collection.Insert throw.
        ''' </summary>
        Public Overridable Sub InsertChild(iIndex As Integer, nChild As ePUBTopic)
            If Not Nodes.Contains(nChild) Then
                Nodes.Insert(iIndex, nChild)
                If Not Visible Then nChild.Visible = False
            End If
        End Sub

#End Region 'Public Methods

#Region "Private Methods"

        ''' <summary>
        ''' Depth-first search that stops at the first non-empty FileName; the node's own name takes
        ''' precedence over its children.
        ''' </summary>
        Private Function priSearchFileName(nNodo As ePUBTopic) As String
            Dim sFileName As String = String.Empty
            If nNodo.FileName <> String.Empty Then
                sFileName = nNodo.FileName
            Else
                For Each nChildNode In nNodo.Nodes
                    sFileName = priSearchFileName(nChildNode)
                    If sFileName <> String.Empty Then Exit For
                Next
            End If

            Return sFileName
        End Function

#End Region 'Private Methods

    End Class

End Namespace
