Imports System.ComponentModel
Imports System.Reflection
Imports Jallavik.Batch.Core
Imports Jallavik.DataObjects.Core
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Core.frmLookup
Imports Jallavik.Framework.UI.UserControls
Imports Jallavik.Macchine.Datasets.cemfuDataSet

Namespace Export.RTF
    ''' <summary>
    ''' This abstract class represents an object able to generate the anteprima, shown in the module view, given a set of rows.
    ''' Every object deriving from this class is called "technical module". This is the equivalent to view the code behind of VB.Net
    ''' </summary>
    Public MustInherit Class absPreviewRTF(Of TDataRow As System.Data.DataRow)
        Inherits absPreview(Of TDataRow)
        Implements IRTFExporter

#Region " RTF Segment "

        ''' <summary>
        ''' Questo permette di aprire correttamente il documento RTF, con i formati e i colori corretti.
        ''' </summary>
        Private Shared sHeader As String

        ''' <summary>
        ''' Questa chiude correttamente il documento
        ''' </summary>
        Private Shared sFooter As String

        Protected Shared ReadOnly Property Header() As String
            Get
                If String.IsNullOrEmpty(sHeader) Then
                    ' The header is built once and cached in a Shared field, one per closed
                    ' generic type. The window title is therefore read only on the first call, and
                    ' later title changes are not picked up.
                    sHeader = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fswiss\fprq2\fcharset0 Tahoma;}{\f1\fswiss\fcharset0 Arial;}}{\*\generator " & Framework.App.BaseApp.Current.WindowsTitle & ";}\viewkind4\uc1"
                End If
                Return sHeader
            End Get
        End Property

        Protected Shared ReadOnly Property Footer() As String
            Get
                If String.IsNullOrEmpty(sFooter) Then
                    ' The closing brace ends the \rtf1 group opened by Header.
                    sFooter = Environment.NewLine & "}"
                End If
                Return sFooter
            End Get
        End Property

        ''' <summary>
        ''' Override to create a new <c>String</c> with basic Formatted (RTF) Data describing business object.
        ''' </summary>
        ''' <param name="rowsSource">Source rows</param>
        ''' <remarks>
        ''' Base method enclose all the rows within the header and the footer of the RTF document
        ''' and calls method <c>ToFormattedString(rowSource As TDataRow)</c> for every
        ''' source row, so you can override that method and don't think about header and footer.
        ''' </remarks>
        ''' <returns>A formatted version of the source rows.</returns>
        Public Overrides Overloads Function ToFormattedString(ByVal rowsSource() As TDataRow) As String
            Dim oSB As Text.StringBuilder = Nothing
            ' A null or empty array returns String.Empty with no header or footer, so
            ' ToPlainTextString skips conversion.
            If rowsSource IsNot Nothing AndAlso rowsSource.Length > 0 Then
                ' Parent doubles as a marker of the outermost call. Only a call that finds no
                ' parent writes the RTF header and footer, so rows that export nested exporters
                ' produce one document rather than several.
                Dim oCurrentParent As IRTFExporter = Parent
                'Se siamo i primi ad essere chiamati dobbiamo iniziare noi con l'header.
                If oCurrentParent Is Nothing Then
                    'Setto noi come parent, così quelli che eventualmente ci verranno passati saranno chiamati con il parent già impostato
                    Parent = Me
                    'Adesso possiamo iniziare qua con l'header.
                    oSB = New Text.StringBuilder(Header)
                End If

                Try
                    For Each rowSource As TDataRow In rowsSource
                        Dim sRowAppoggio As String = ToFormattedString(rowSource)
                        If Not String.IsNullOrEmpty(sRowAppoggio) Then
                            ' With a parent set, there is no header, so the first non-empty row
                            ' starts the builder and gets no trailing \par. Every later row is
                            ' followed by one.
                            If oSB Is Nothing Then
                                oSB = New Text.StringBuilder(sRowAppoggio)
                            Else
                                oSB.Append(sRowAppoggio)
                                Me.proAppendLine(oSB)
                            End If
                        End If
                    Next rowSource
                Catch ex As Exception When oCurrentParent Is Nothing
                    'Se il parent esiste vuol dire che sarà lui ad occuparsi di visualizzare l'eccezione
                    proAppendException(oSB, ex)
                Finally
                    ' In the outermost call oSB always exists here, because it was created with
                    ' the header. The footer is therefore appended even when a row throws.
                    If oCurrentParent Is Nothing Then
                        'Se siamo i primi ad essere chiamati dobbiamo terminare noi con il footer.
                        oSB.Append(Footer)
                    End If
                    ' Restoring the previous parent, even after an exception, lets the same
                    ' exporter be called again later as either an outer or a nested exporter.
                    Parent = oCurrentParent
                End Try
            End If

            If oSB IsNot Nothing Then
                Return oSB.ToString
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Override to create a plain text version of the source rows.
        ''' </summary>
        ''' <param name="rowsSource">Source rows</param>
        ''' <remarks>
        ''' Base method builds the formatted (RTF) version of the rows with
        ''' <c>ToFormattedString(rowsSource() As TDataRow)</c> and converts it to plain text.
        ''' </remarks>
        ''' <returns>A plain text version of the source rows.</returns>
        Public Overrides Overloads Function ToPlainTextString(ByVal rowsSource() As TDataRow) As String
            Dim sStr As String = ToFormattedString(rowsSource)
            If Not String.IsNullOrEmpty(sStr) Then
                sStr = proConvertRTFtoTXT(sStr)
            End If
            Return sStr
        End Function

        ''' <summary>
        ''' Override to create a simple plain text (just characters) version of this row.
        ''' </summary>
        ''' <param name="rowSource">Source row</param>
        ''' <remarks>
        ''' Base method converts Formatted (RTF) data content to Plain Text content.<br/>
        ''' Note that source row is passed as is, using declared type.<br/>
        ''' Internally it will call method <c>ToFormattedString(row As TDataRow)</c>.
        ''' </remarks>
        ''' <returns>A plain text version of the source row.</returns>
        Public Overrides Overloads Function ToPlainTextString(ByVal rowSource As TDataRow) As String
            Dim sStr As String = ToFormattedString(rowSource)
            If Not String.IsNullOrEmpty(sStr) Then
                sStr = proConvertRTFtoTXT(sStr)
            End If
            Return sStr
        End Function

#Region "Members per RTF2TXT"

        Private txtConverter As Itenso.Rtf.Converter.Text.RtfTextConverter
        Protected Overridable Property Converter() As Itenso.Rtf.Converter.Text.RtfTextConverter
            Get
                If txtConverter Is Nothing Then
                    txtConverter = New Itenso.Rtf.Converter.Text.RtfTextConverter()
                End If
                Return txtConverter
            End Get
            Set(value As Itenso.Rtf.Converter.Text.RtfTextConverter)
                txtConverter = value
            End Set
        End Property

        ''' <summary>
        ''' Effettua la conversione del documento da RTF a TXT
        ''' </summary>
        ''' <param name="sSourceRTF">Contenuto del docuemento da convertire nel formato TXT</param>
        ''' <returns>Il documento in formato TXT.</returns>
        Protected Overridable Function proConvertRTFtoTXT(ByVal sSourceRTF As Object) As String
            Dim sDest As String = String.Empty
            Try
                'Subisce un cambiamento di firma con la versione 3.1.3 di RtfDomTool.dll causa bug nella versione precedente
                Dim oT As Object = Itenso.Rtf.Support.RtfParserTool.Parse(sSourceRTF)
                ' The converter is created lazily and reused across calls. PlainText is read only
                ' after Interpret has fed it the parsed document.
                Itenso.Rtf.Support.RtfInterpreterTool.Interpret(oT, New Itenso.Rtf.IRtfInterpreterListener() {Converter})
                sDest = Converter.PlainText
            Catch ex As Exception
                sDest = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return sDest
        End Function

#End Region

        ''' <summary>
        ''' Appends an RTF paragraph break.
        ''' </summary>
        Protected Overridable Sub proAppendLine(ByVal sb As System.Text.StringBuilder)
            If sb IsNot Nothing Then
                ' AppendLine adds a newline after \par. It only keeps the RTF source readable,
                ' because RTF ignores line breaks in the text.
                sb.AppendLine("\par")
            End If
        End Sub

        ''' <summary>
        ''' This method simply loops the method proAppendLine for the needed number of time
        ''' to obtain the wanted number of line feed.
        ''' </summary>
        ''' <param name="iCount">Numero di volte che deve essere ripetuta l'azione di <c>proAppendLine</c></param>
        Protected Overridable Sub proAppendLine(ByVal sb As System.Text.StringBuilder, ByVal iCount As Integer)
            If sb IsNot Nothing Then
                ' An iCount of zero or less appends nothing.
                For i As Integer = 1 To iCount
                    Me.proAppendLine(sb)
                Next i
            End If
        End Sub

        ''' <summary>
        ''' Title sizes after \fs are in half-points: fs30 is 15 pt, fs24 is 12 pt, fs20 is 10 pt.
        ''' \li284 is an indent of 284 twips, about 0.5 cm.
        ''' </summary>
        Protected Enum enStiliTitolo
            NoFormat = 0
            Grosso = 1
            Piccolo = 2
            PiccoloSenzaGrassetto = 3
            Corpo15GrassettoCentrato = 4
            Corpo10GrassettoCentrato = 5
            Corpo12GrassettoSinistraConRientro = 6
            Corpo12GrassettoCentrato = 7
        End Enum

        ''' <summary>
        ''' Appends a title to the document with the given style.
        ''' </summary>
        ''' <param name="sTitle">Testo da aggiungere al sb.</param>
        ''' <param name="iStyle">Enumerativo indicante lo stile da utilizzare per il titolo.</param>
        Protected Overridable Sub proAppendTitle(ByVal sb As System.Text.StringBuilder, ByVal sTitle As String, ByVal iStyle As enStiliTitolo)
            If sb IsNot Nothing Then
                Select Case iStyle
                    ' The title uses size option 2. Then bold is switched off, the body size
                    ' option 1 is set, and an empty paragraph follows. At zoom 0 this gives a 16
                    ' pt title (fs32) and 8 pt body (fs16); at other zoom values, 12 pt (fs24) and
                    ' 10 pt (fs20).
                    Case enStiliTitolo.Grosso
                        sb.Append("\pard\b\f0\fs")
                        sb.Append(Me.proGetSize(2))
                        sb.Append(" ")
                        sb.Append(sTitle)
                        sb.AppendLine("\par")
                        sb.Append("\b0\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.AppendLine("\par")
                    Case enStiliTitolo.Piccolo
                        sb.Append("\pard\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.Append("\li284\b ")
                        sb.Append(sTitle)
                        sb.AppendLine("\par")
                    Case enStiliTitolo.PiccoloSenzaGrassetto
                        sb.Append("\pard\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.Append("\li284\b0 ")
                        sb.Append(sTitle)
                        sb.AppendLine("\par")
                    Case enStiliTitolo.Corpo15GrassettoCentrato
                        sb.Append("\pard\qc\b\f0\fs30 ")
                        sb.Append(sTitle)
                        sb.Append("\b0\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.AppendLine("\par")
                    Case enStiliTitolo.Corpo12GrassettoCentrato
                        sb.Append("\pard\qc\b\f0\fs24 ")
                        sb.Append(sTitle)
                        sb.Append("\b0\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.AppendLine("\par")
                    Case enStiliTitolo.Corpo10GrassettoCentrato
                        sb.Append("\pard\qc\b\f0\fs20 ")
                        sb.Append(sTitle)
                        sb.Append("\b0\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.AppendLine("\par")
                    Case enStiliTitolo.Corpo12GrassettoSinistraConRientro
                        sb.Append("\pard\b\f0\fs24\li284 ")
                        sb.Append(sTitle)
                        sb.Append("\b0\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.AppendLine("\par")
                    ' NoFormat, and any value not listed, appends the raw text plus a newline. RTF
                    ' readers ignore the newline, so no paragraph break is produced.
                    Case Else
                        sb.AppendLine(sTitle)
                End Select
            End If
        End Sub

        Protected Enum enStiliCorpo
            NoFormat = 0
            Stile1 = 1
            Stile2 = 2
            Corpo10GrassettoSinistra2TAB = 3
            Corpo10NonGrassetto = 4
            Corpo8NonGrassettoSinistra2TAB = 5
            Corpo10CorsivoSinistra2TAB = 6
        End Enum

        ''' <summary>
        ''' Appends body text to the document with the given style.
        ''' </summary>
        ''' <param name="sText">Testo da aggiungere al sb.</param>
        ''' <param name="iStyle">Enumerativo indicante lo stile da utilizzare nell'esposizione del testo.</param>
        Protected Overridable Sub proAppendText(ByVal sb As System.Text.StringBuilder, ByVal sText As String, ByVal iStyle As enStiliCorpo)
            If sb IsNot Nothing Then
                Select Case iStyle
                    Case enStiliCorpo.Stile1
                        sb.Append("\pard\fs")
                        sb.Append(Me.proGetSize(1))
                        sb.Append("\li568\b0 ")
                        sb.Append(sText)
                        sb.AppendLine("\par")
                    Case enStiliCorpo.Stile2
                        sb.Append(Replace(sText, "\uc1\pard", "\pard\li568"))
                    Case enStiliCorpo.Corpo10GrassettoSinistra2TAB
                        sb.Append("\pard\fs20\li568\b ")
                        sb.Append(sText)
                        ' Bold is switched off at the end, so text appended afterwards in the same
                        ' paragraph is plain.
                        sb.Append("\b0")
                    Case enStiliCorpo.Corpo8NonGrassettoSinistra2TAB
                        sb.Append("\pard\fs16\li568\b0 ")
                        sb.Append(sText)
                    Case enStiliCorpo.Corpo10NonGrassetto
                        ' There is no \pard, so this text continues the current paragraph. This is
                        ' how a value is placed on the same line after a bold label.
                        sb.Append("\fs20\b0 ")
                        sb.Append(sText)
                    Case enStiliCorpo.Corpo10CorsivoSinistra2TAB
                        sb.Append("\pard\fs20\li568\i ")
                        sb.Append(sText)
                        sb.Append("\i0")
                    Case Else
                        sb.Append(sText)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Appends to the document a message describing the given exception.
        ''' </summary>
        ''' <param name="ex">Eccezione da visualizzare</param>
        Protected Overridable Sub proAppendException(ByVal sb As System.Text.StringBuilder, ByVal ex As Exception)
            If sb Is Nothing Then
                sb = New System.Text.StringBuilder(1024)
            End If
            ' The \par\par inside the message separates the notice from ex.Message. The newlines
            ' only keep the RTF source readable.
            Dim sLine As String = String.Format("Si è verificata un'eccezione in fase di generazione dell'anteprima. \par\par{0}{1}{2}", Environment.NewLine, Environment.NewLine, absPreview.proEscapeRTF(ex.Message))
            proAppendText(sb, sLine, enStiliCorpo.Corpo10GrassettoSinistra2TAB)
            proAppendText(sb, "Contattare Jallavik s.r.l. per assistenza.", enStiliCorpo.Corpo10NonGrassetto)
        End Sub

        ''' <summary>
        ''' Gestione della dimensione del RTF
        ''' </summary>
        ''' <param name="iOption">Opzione Grande/Piccolo</param>
        ''' <param name="iZoomPar">Valore da usare per il Zoom</param>
        Protected Overridable Function proGetSize(ByVal iOption As Integer, ByVal iZoomPar As Integer) As Integer
            Dim iRet As Integer = 0
            ' Zoom 0 is the small size and any other value is the large one. An iOption other than
            ' 1 is treated as the title size. Results: small 16/32 and large 20/24 half-points,
            ' for body/title respectively.
            If iZoomPar = 0 Then
                'Piccola
                iRet = If(iOption = 1, 16, 32)
            Else '1
                'Grande
                iRet = If(iOption = 1, 20, 24)
            End If
            Return iRet
        End Function

        ''' <summary>
        ''' Gestione della dimensione del RTF
        ''' </summary>
        ''' <param name="iOption">Opzione Grande/Piccolo</param>
        Protected Overridable Function proGetSize(ByVal iOption As Integer) As Integer
            ' Reads the Zoom property, so when a parent is set the parent's zoom decides the size.
            Return proGetSize(iOption, Me.Zoom)
        End Function

#End Region

#Region " Header Viewer "

        ''' <summary>Ritorna True in caso di successo</summary>
        Protected Overridable Function proAppendAzienda(ByVal sb As Text.StringBuilder, ByVal rowHeader As ReportHeaderViewerRow) As Boolean
            Dim bRet As Boolean
            ' When either argument is Nothing, nothing is appended and False is returned.
            ' Otherwise the result is always True.
            If sb IsNot Nothing AndAlso rowHeader IsNot Nothing Then
                Dim sLine As String
                'Dalla scheda Organization abbiamo rese visibili e modificabili alcune etichette nella form.
                'In seguito a ciò, cambiano anche le 'traduzioni' delle etichette nel report DC2, e se non le trovo non riesco a generare il report
                'Prendo e aggiungo il Prefix per la gestione delle traduoizioni
                'Primo Test per RagioneSociale-----------------------------------------
                sLine = "{0}: "
                proAppendText(sb, String.Format(sLine, proTrans("labAziendaRagioneSociale", "Azienda", "ReportDC2")), enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                If Not String.IsNullOrEmpty(rowHeader.AziendaRagioneSociale.Trim) Then
                    proAppendText(sb, absPreview.proEscapeRTF(rowHeader.AziendaRagioneSociale), enStiliCorpo.Corpo10NonGrassetto)
                End If
                proAppendLine(sb)
                'Secondo Test per Indirizzo-----------------------------------------
                proAppendText(sb, String.Format(sLine, proTrans("labAziendaIndirizzo", "Indirizzo", "ReportDC2")), enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                If Not rowHeader.IsAziendaIndirizzoNull AndAlso Not String.IsNullOrEmpty(rowHeader.AziendaIndirizzo.Trim) Then
                    proAppendText(sb, absPreview.proEscapeRTF(rowHeader.AziendaIndirizzo), enStiliCorpo.Corpo10NonGrassetto)
                End If
                proAppendLine(sb)

                'Terzo test per la città-----------------------------------------------
                proAppendText(sb, String.Format(sLine, proTrans("labAziendaCitta", "Città", "ReportDC2")), enStiliCorpo.Corpo10GrassettoSinistra2TAB)
                If Not rowHeader.IsAziendaCittaNull AndAlso Not String.IsNullOrEmpty(rowHeader.AziendaCitta.Trim) Then
                    ' Province, postal code and country are added only when a city is present, for
                    ' example "Milano (MI) 20100 Italia". Empty or whitespace-only parts are
                    ' skipped.
                    Dim sbAppoggio As New Text.StringBuilder(rowHeader.AziendaCitta)
                    If Not rowHeader.IsAziendaProvinciaNull AndAlso Not String.IsNullOrEmpty(rowHeader.AziendaProvincia.Trim) Then
                        sbAppoggio.Append(" (")
                        sbAppoggio.Append(rowHeader.AziendaProvincia)
                        sbAppoggio.Append(")")
                    End If
                    If Not rowHeader.IsAziendaCAPNull AndAlso Not String.IsNullOrEmpty(rowHeader.AziendaCAP.Trim) Then
                        sbAppoggio.Append(" ")
                        sbAppoggio.Append(rowHeader.AziendaCAP)
                    End If
                    If Not rowHeader.IsAziendaNazioneNull AndAlso Not String.IsNullOrEmpty(rowHeader.AziendaNazione.Trim) Then
                        sbAppoggio.Append(" ")
                        sbAppoggio.Append(rowHeader.AziendaNazione)
                    End If
                    ' No paragraph break follows the city line; the caller decides what comes
                    ' next.
                    proAppendText(sb, absPreview.proEscapeRTF(sbAppoggio.ToString), enStiliCorpo.Corpo10NonGrassetto)
                End If
                bRet = True
            End If
            Return bRet
        End Function

#End Region

#Region " Parent Implementation "

        Private cParent As IRTFExporter = Nothing

        Public Overridable Property Parent() As IRTFExporter Implements IRTFExporter.Parent
            Get
                Return cParent
            End Get
            Set(ByVal value As IRTFExporter)
                cParent = value
            End Set
        End Property

        Private iZoom As Int32 = 0
        Public Overridable Property Zoom() As Integer Implements IRTFExporter.Zoom
            Get
                ' When a parent is set, reads and writes go to the parent's value and the local
                ' field is left unchanged.
                If Parent IsNot Nothing AndAlso Parent IsNot Me Then
                    Return Parent.Zoom
                End If
                Return iZoom
            End Get
            Set(ByVal value As Integer)
                If Parent IsNot Nothing AndAlso Parent IsNot Me Then
                    Parent.Zoom = value
                Else
                    iZoom = value
                End If
            End Set
        End Property

        Protected cBlobManager As clBLOBMan
        Public Overridable Property BlobManager() As clBLOBMan Implements IRTFExporter.BlobManager
            Get
                ' When a parent is set, the parent's manager is returned. Otherwise a local one is
                ' created on first read. The protected setter changes only the local field.
                If Parent IsNot Nothing Then
                    Return Parent.BlobManager
                End If
                If cBlobManager Is Nothing Then
                    cBlobManager = New clBLOBMan()
                End If
                Return cBlobManager
            End Get
            Protected Set(value As clBLOBMan)
                cBlobManager = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing blob manager is allowed; BlobManager then creates one on first use.
        ''' </summary>
        Protected Sub New(cBlobManagerNEW As clBLOBMan)
            cBlobManager = cBlobManagerNEW
            txtConverter = Nothing
        End Sub

        Protected Sub New()
            Me.New(cBlobManagerNEW:=Nothing)
        End Sub

#End Region

    End Class

End Namespace
