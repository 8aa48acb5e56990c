' Base for commands that build an ePUB from RTF content with the Itenso RTF library: it turns RTF
' into HTML fragments, simplified HTML or plain text, saves embedded pictures under the temporary
' OPF folder, draws a title and description onto a cover image and writes topic pages. TempPath
' and Info are created lazily on first read and shared by every conversion, so picture names and
' target folders come from one ePUBData instance. priInitHTMLConverter builds the HTML converter
' components once and is run by the RTF-to-HTML methods before they interpret anything. Setting
' OperationState keeps Canceled and Progress in step and then raises OperationStateChanged.
Imports Jallavik.Macchine.Core.Export.ePUB

Imports Itenso.Rtf
Imports Itenso.Rtf.Converter.Html
Imports Itenso.Rtf.Interpreter
Imports Itenso.Rtf.Support
Imports Itenso.Rtf.Converter.Image
Imports Itenso.Rtf.Model

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Namespace Export.ePUB

    Public MustInherit Class commandEPUB
        Inherits Global.Jallavik.DataObjects.Library.DataObjectCommand
        Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandTransfer
        Implements IRtfToSimpleHtmlConverter

#Region "Components"

        ''' <summary>
        ''' Converter components, created on first use by priInitHTMLConverter (or PlainTextFromRTF
        ''' for txtConverter) and kept for the life of the command.
        ''' </summary>
        Private cLogger As IRtfInterpreterListener
        Private imageAdapter As RtfVisualImageAdapter
        Private imageConvertSettings As RtfImageConvertSettings
        Private imageConverter As RtfImageConverter
        Private htmlConvertSettings As RtfHtmlConvertSettings
        ''' <summary>
        ''' Guard for priInitHTMLConverter; once True the settings built from TempPath are not
        ''' rebuilt even if TempPath changes.
        ''' </summary>
        Private boInitHTML As Boolean
        Private txtConverter As Itenso.Rtf.Converter.Text.RtfTextConverter

#End Region

#Region "Private Properties"

        Private sTempPath As String
        Private cBLOBMan As Framework.Core.clBLOBMan
        Private cInfo As ePUBData

#End Region

#Region "Protected Properties"

        Private iOperationState As Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState
        Private dsext As DataSet
        Private sFileName As String

#End Region

#Region "Events"

        ''' <summary>
        ''' Handlers are kept in the inherited Events store under the key "OperationStateChanged"
        ''' rather than in a private delegate field.
        ''' </summary>
        Public Custom Event OperationStateChanged As EventHandler(Of EventArgs) Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandTransfer.OperationStateChanged
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Events.AddHandler("OperationStateChanged", value)
                Else
                    ' A handler already exists, so the new one is combined into a multicast
                    ' delegate stored back under the same key.
                    Events("OperationStateChanged") = CType([Delegate].Combine(d, value), EventHandler(Of EventArgs))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("OperationStateChanged", value)
                Else
                    ' Removing the last handler leaves Nothing stored under the key, which the
                    ' raise block treats as no subscribers.
                    Events("OperationStateChanged") = CType([Delegate].Remove(d, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                ' Reads the current delegate at raise time, so handlers added or removed before
                ' this point are honoured.
                Dim d As EventHandler(Of EventArgs) = CType(Events("OperationStateChanged"), EventHandler(Of EventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Called by the OperationState setter after it has updated Canceled and Progress, so
        ''' handlers see a consistent command.
        ''' </summary>
        Protected Friend Overridable Sub OnOperationStateChanged()
            RaiseEvent OperationStateChanged(Me, EventArgs.Empty)
        End Sub

#End Region

#Region "Implementation of ICommandTransfer"

        Public Overridable Property OperationState As Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandTransfer.OperationState
            Get
                Return iOperationState
            End Get
            Set(ByVal Value As Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState)
                ' Only a real change has side effects; assigning the current state again raises no
                ' event and leaves Progress as it is.
                If Value <> iOperationState Then
                    iOperationState = Value

                    ' Aborted is the one state that sets Canceled; every other state clears it, so
                    ' moving from Aborted to any other state un-cancels the command.
                    If iOperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Aborted Then
                        If Not Me.Canceled Then Me.Canceled = True
                    Else
                        If Me.Canceled Then Me.Canceled = False
                    End If

                    ' Progress is forced to 100 only for Completed and reset to 0 for every other
                    ' state, including Aborted.
                    If iOperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.Completed Then
                        Me.Progress.GlobalProgress = 100
                    Else
                        Me.Progress.GlobalProgress = 0
                    End If

                    OnOperationStateChanged()
                End If
            End Set

        End Property

        Public Overridable Property dsExternal As DataSet Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandTransfer.dsExternal
            Get
                Return dsext
            End Get
            Set(ByVal Value As DataSet)
                dsext = Value
            End Set
        End Property

        Public Overridable Property FileName As String Implements Global.Jallavik.DataObjects.Library.Interfaces.ICommandTransfer.FileName
            Get
                Return sFileName
            End Get
            Set(ByVal Value As String)
                sFileName = Value
            End Set
        End Property

#End Region

#Region "Properties"

        Public Overridable Property TempPath As String
            Get
                ' First read with an empty path asks the framework for a new temporary folder and
                ' keeps it; assigning an empty string makes the next read create another folder.
                If String.IsNullOrEmpty(sTempPath) Then sTempPath = Framework.App.TempFiles.AddFolder()
                Return sTempPath
            End Get
            Set(ByVal Value As String)
                sTempPath = Value
            End Set
        End Property
        Public Overridable ReadOnly Property BLOBMan As Framework.Core.clBLOBMan
            Get
                If cBLOBMan Is Nothing Then cBLOBMan = New Framework.Core.clBLOBMan
                Return cBLOBMan
            End Get
        End Property

        Public Overridable ReadOnly Property Info As ePUBData
            Get
                If cInfo Is Nothing Then cInfo = New ePUBData
                Return cInfo
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Guid.ToString gives the 36-character hyphenated form; dropping the four hyphens leaves
        ''' 32 hex digits.
        ''' </summary>
        Public Function GetSimpleGUID(ByVal gGUID As System.Guid) As String
            Return gGUID.ToString().Replace("-", String.Empty)
        End Function

        ''' <summary>
        ''' Returns a new Image that the caller must dispose; boMetodo picks between copying a
        ''' bitmap and decoding from an in-memory copy of the file bytes.
        ''' </summary>
        Protected Overridable Function proLoadImage(ByVal sFile As String, ByVal boMetodo As Boolean) As Image
            Dim imaImage As Image
            imaImage = Nothing


            If boMetodo = True Then
                ' The first bitmap reads from the file, then a copy is made and the original
                ' disposed so the returned image no longer holds the file.
                Dim mapImage = New System.Drawing.Bitmap(sFile)

                imaImage = New System.Drawing.Bitmap(DirectCast(mapImage, Image))
                mapImage.Dispose()
            Else
                ' The file is read fully into memory and both the reader and the file stream are
                ' closed on leaving the Using blocks, so the file can be overwritten while the
                ' image is in use.
                Using stStream As FileStream = New FileStream(sFile, FileMode.Open)
                    Using brReader As BinaryReader = New BinaryReader(stStream)
                        Dim byRead As Byte() = brReader.ReadBytes(CInt(stStream.Length))
                        ' The memory stream must stay open for as long as the image built from it.
                        Dim smMemory As MemoryStream = New MemoryStream(byRead)
                        brReader.Close()
                        imaImage = Image.FromStream(smMemory)
                    End Using
                End Using
            End If


            Return imaImage
        End Function

        ''' <summary>
        ''' Uses the existing file at sCoverFileName as the background, draws the title and
        ''' description on it and saves the result back over the same file; any failure is logged
        ''' and the file is left as it was.
        ''' </summary>
        Protected Overridable Sub proSaveDefaultCover(ByVal sCoverFileName As String, ByVal sTitle As String, ByVal sDescription As String)
            Dim imaPicture As Image = Nothing
            Dim gPicture As Graphics = Nothing
            Dim fTitleBase As Font = Nothing
            Dim fDescriptionBase As Font = Nothing
            Dim fTitle As Font = Nothing
            Dim fDescription As Font = Nothing
            Try
                'Initialization
                imaPicture = proLoadImage(sCoverFileName, False)
                gPicture = System.Drawing.Graphics.FromImage(imaPicture)

                'Zone di disegno per il Titolo ed il Sottotitolo
                Dim rTitle As Rectangle
                ' Title area at 160,160 sized 600x160; description area below it at 160,350 sized
                ' 600x350, in image pixels.
                rTitle = New Rectangle(160, 160, 600, 160)

                Dim rDescription As Rectangle
                rDescription = New Rectangle(160, 350, 600, 350)

                'Font ideale
                fTitleBase = New Font("Verdana", 56)
                ' Each string starts from its base size and is shrunk until it fits its rectangle;
                ' the returned fonts are separate objects disposed in Finally along with the base
                ' fonts.
                fTitle = proGetGoodSizeFont(rTitle, gPicture, sTitle, fTitleBase)
                fDescriptionBase = New Font("Verdana", 24, FontStyle.Italic)
                fDescription = proGetGoodSizeFont(rDescription, gPicture, sDescription, fDescriptionBase)

                'Disegno Titolo e Descrizione	
                Using strStrT As New StringFormat
                    strStrT.Alignment = StringAlignment.Near
                    ' Title is black, left-aligned and centred vertically in its box; the
                    ' description below is white and anchored to the top-left.
                    strStrT.LineAlignment = StringAlignment.Center
                    Using pBrush As New Drawing.Pen(Color.FromArgb(0, 0, 0))
                        gPicture.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                        gPicture.DrawString(sTitle, fTitle, pBrush.Brush, rTitle, strStrT)
                    End Using
                End Using

                Using strStrS As New StringFormat
                    strStrS.Alignment = StringAlignment.Near
                    strStrS.LineAlignment = StringAlignment.Near
                    Using pBrush As New Drawing.Pen(Color.FromArgb(255, 255, 255))
                        gPicture.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                        gPicture.DrawString(sDescription, fDescription, pBrush.Brush, rDescription, strStrS)
                    End Using
                End Using

                'Salvataggio della copertina sovrascritta
                imaPicture.Save(sCoverFileName)

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            Finally
                If fTitle IsNot Nothing Then fTitle.Dispose()
                If fDescription IsNot Nothing Then fDescription.Dispose()
                If fTitleBase IsNot Nothing Then fTitleBase.Dispose()
                If fDescriptionBase IsNot Nothing Then fDescriptionBase.Dispose()
                If gPicture IsNot Nothing Then gPicture.Dispose()
                If imaPicture IsNot Nothing Then imaPicture.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Tries the default font's family and style at decreasing sizes until the text, wrapped to
        ''' the rectangle width, is no taller than the rectangle; the caller owns the returned Font.
        ''' </summary>
        Protected Overridable Function proGetGoodSizeFont(ByVal r As Rectangle, ByVal g As Graphics, ByVal sText As String, ByVal fntDefault As Font) As Font
            Dim fTest As Font = Nothing
            Dim boFlag As Boolean = False

            ' Fractional sizes are rounded by CInt, so a 10.5 pt default starts at 10.
            Dim iSizeFont As Integer = CInt(fntDefault.Size)

            Do
                fTest = New Font(fntDefault.FontFamily, iSizeFont, fntDefault.Style)

                ' Size 8 or below is accepted without measuring, so long text may still overflow;
                ' e.g. 56 steps down 56, 54, 52 … and stops at 8 at the latest, while an odd start
                ' such as 9 goes 9 then 7.
                If iSizeFont <= 8 Then
                    boFlag = True
                Else

                    Dim iTest As SizeF = g.MeasureString(sText, fTest, r.Width)
                    boFlag = (iTest.Height <= r.Height)

                    If Not boFlag Then
                        iSizeFont = iSizeFont - 2
                        ' Each rejected trial font is disposed so only the accepted one survives
                        ' the loop.
                        fTest.Dispose() : fTest = Nothing
                    End If
                End If
            Loop Until boFlag = True

            Return fTest
        End Function

        ''' <summary>
        ''' Reads the whole file with Encoding.Default; on any error it logs and returns an empty
        ''' string, which callers cannot tell apart from an empty file.
        ''' </summary>
        Protected Overridable Function proLoadFile(ByVal sNomeFile As String) As String
            Dim sFileContents As String = String.Empty

            Try
                Using srReadFile As New StreamReader(sNomeFile, System.Text.Encoding.Default)

                    sFileContents = srReadFile.ReadToEnd
                    srReadFile.Close()
                End Using

            Catch ex As Exception
                sFileContents = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return sFileContents
        End Function

        ''' <summary>
        ''' Writes a topic page to TempPath\OPF\ followed by the topic's SubFolder and FileName
        ''' joined with no separator, so SubFolder must end with one or be empty.
        ''' </summary>
        Protected Overridable Function proSaveFile(ByVal nTopic As ePUBTopic, ByVal sHTMLPage As String) As Boolean
            Dim bReturn As Boolean = False

            Try
                ' A topic with no file name writes nothing and returns False, the same result as a
                ' write failure.
                If Not String.IsNullOrEmpty(nTopic.FileName) Then
                    Dim sNomeFile As String = TempPath & "\OPF\" & nTopic.SubFolder & nTopic.FileName

                    ' Pages are written as UTF-8, overwriting any existing file.
                    Using OutFile As New StreamWriter(sNomeFile, False, UTF8Encoding.UTF8)
                        OutFile.Write(sHTMLPage)
                        OutFile.Close()
                    End Using

                    bReturn = True
                End If

            Catch ex As Exception
                bReturn = False
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return bReturn
        End Function

#Region "Initialization"

        ''' <summary>
        ''' Builds the logger, image adapter and settings only for members still Nothing, then marks
        ''' initialisation done; both converters share one adapter and write images to TempPath\OPF.
        ''' </summary>
        Private Function priInitHTMLConverter() As Boolean
            If Not boInitHTML Then
                ' Interpreter messages go to a new temporary .LOG file.
                If cLogger Is Nothing Then cLogger = New RtfInterpreterListenerFileLogger(Framework.App.TempFiles.AddFile(".LOG"))

                If imageAdapter Is Nothing Then
                    ' Embedded pictures are handled as JPEG, which SimpleHTMLFromRTF relies on
                    ' when it looks for .jpg files.
                    imageAdapter = New RtfVisualImageAdapter(ImageFormat.Jpeg)
                End If

                If imageConvertSettings Is Nothing Then
                    imageConvertSettings = New RtfImageConvertSettings(imageAdapter)
                    imageConvertSettings.BackgroundColor = Color.White
                    imageConvertSettings.ImagesPath = TempPath & "\OPF"
                    imageConvertSettings.ScaleExtension = -1
                End If

                If imageConverter Is Nothing Then
                    imageConverter = New RtfImageConverter(imageConvertSettings)
                End If

                If htmlConvertSettings Is Nothing Then
                    htmlConvertSettings = New RtfHtmlConvertSettings(imageAdapter)
                    ' Content scope limits the output to the body content rather than a whole HTML
                    ' document.
                    htmlConvertSettings.ConvertScope = RtfHtmlConvertScope.Content
                    htmlConvertSettings.ConvertVisualHyperlinks = False
                    htmlConvertSettings.ImagesPath = TempPath & "\OPF"
                    ' Every generated page links the default.css expected in the OPF folder.
                    htmlConvertSettings.StyleSheetLinks.Add(TempPath & "\OPF\default.css")
                End If

                boInitHTML = True
            End If

            Return boInitHTML
        End Function

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Both constructors reset every field the same way and start in the SubNew state; they
        ''' differ only in what they pass to the base command.
        ''' </summary>
        Protected Sub New(ByVal name As String)
            MyBase.New(name, Nothing)

            sTempPath = String.Empty
            cBLOBMan = Nothing
            cInfo = Nothing
            cLogger = Nothing
            imageAdapter = Nothing
            imageConvertSettings = Nothing
            imageConverter = Nothing
            htmlConvertSettings = Nothing
            boInitHTML = False
            txtConverter = Nothing

            iOperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.SubNew
            dsext = Nothing
            sFileName = String.Empty
        End Sub

        Protected Sub New(ByVal name As String, ByVal keyValue As Object, ByVal ParamArray childTables() As String)
            MyBase.New(name, keyValue, childTables)

            sTempPath = String.Empty
            cBLOBMan = Nothing
            cInfo = Nothing
            cLogger = Nothing
            imageAdapter = Nothing
            imageConvertSettings = Nothing
            imageConverter = Nothing
            htmlConvertSettings = Nothing
            boInitHTML = False
            txtConverter = Nothing

            iOperationState = Global.Jallavik.DataObjects.Library.Enums.enImpExpOperationState.SubNew
            dsext = Nothing
            sFileName = String.Empty
        End Sub

#End Region

        ''' <summary>
        ''' Interprets the RTF with the logger and image converter attached, so images are written
        ''' to the OPF folder during interpretation, then renders HTML with the shared settings;
        ''' errors are logged and give an empty string.
        ''' </summary>
        Public Overridable Function HTMLFromRTF(ByVal sRTF As String) As String Implements IRtfToSimpleHtmlConverter.HTMLFromRTF
            Dim sHTMLcode As String = String.Empty

            Try
                Call priInitHTMLConverter()

                Dim Doc As IRtfDocument = RtfInterpreterTool.BuildDoc(sRTF, {cLogger, imageConverter})
                sHTMLcode = New RtfHtmlConverter(Doc, htmlConvertSettings).Convert()

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return sHTMLcode
        End Function

        ''' <summary>
        ''' Walks the interpreted visual content and writes its own minimal markup: paragraphs at
        ''' breaks, img tags for pictures and b/i/u/s around formatted text runs.
        ''' </summary>
        Public Overridable Function SimpleHTMLFromRTF(ByVal sRTF As String) As String Implements IRtfToSimpleHtmlConverter.SimpleHTMLFromRTF
            Dim SimpleHtml As StringBuilder = New StringBuilder(1024)
            Dim returnVal As String = String.Empty
            ' Stays True unless some text or picture is written; an RTF with only breaks or blanks
            ' returns an empty string instead of empty paragraphs.
            Dim isEmpty As Boolean = True

            Try
                Call priInitHTMLConverter()

                Dim Doc As IRtfDocument = RtfInterpreterTool.BuildDoc(sRTF, {cLogger, imageConverter})
                Dim isEmptyP As Boolean = True
                Dim numImages As Integer = 0

                SimpleHtml.Append("<p>")
                For Each oContent As IRtfVisual In Doc.VisualContent
                    If TypeOf (oContent) Is RtfVisualBreak Then
                        If isEmptyP Then SimpleHtml.Append("</p>")

                        SimpleHtml.AppendLine("<p>")
                        isEmptyP = True

                    ElseIf TypeOf (oContent) Is RtfVisualImage Then
                        ' Pictures are counted in document order and matched to files named by
                        ' that count, e.g. the third picture is looked for as OPF\3.jpg.
                        numImages = numImages + 1
                        Dim sDir = Me.TempPath & "\OPF\"
                        Dim sFile = numImages & ".jpg"

                        If File.Exists(sDir & sFile) Then
                            Dim sFolder = sDir & Me.Info.SubFolder
                            Dim sFileName = Me.Info.AppendPicture("jpg")
                            ' The file is moved, not copied, into Info.SubFolder under the name
                            ' that Info.AppendPicture hands out, which is also the src used in the
                            ' tag.
                            File.Move(sDir & sFile, sFolder & sFileName)
                            SimpleHtml.AppendFormat("<img src=""{0}"" alt=""{1}"" />", sFileName, sFileName)
                            isEmpty = False
                        End If

                    ElseIf TypeOf (oContent) Is RtfVisualSpecialChar Then
                        ' Nothing.

                    ElseIf TypeOf (oContent) Is RtfVisualText Then
                        ' Text is trimmed and passed through the framework's entity replacement
                        ' before it is placed in the markup; runs that become empty are dropped
                        ' with their formatting.
                        Dim Temp As String = Framework.App.BaseApp.ReplaceHTMLEntities(CType(oContent, RtfVisualText).Text.Trim)

                        If Temp <> String.Empty Then
                            If CType(oContent, RtfVisualText).Format.IsBold Then SimpleHtml.Append("<b>")
                            If CType(oContent, RtfVisualText).Format.IsItalic Then SimpleHtml.Append("<i>")
                            If CType(oContent, RtfVisualText).Format.IsUnderline Then SimpleHtml.Append("<u>")
                            If CType(oContent, RtfVisualText).Format.IsStrikeThrough Then SimpleHtml.Append("<s>")

                            SimpleHtml.Append(Temp)
                            isEmpty = False

                            ' Closing tags run in the reverse order of the opening ones so the
                            ' inline tags nest correctly.
                            If CType(oContent, RtfVisualText).Format.IsStrikeThrough Then SimpleHtml.Append("</s>")
                            If CType(oContent, RtfVisualText).Format.IsUnderline Then SimpleHtml.Append("</u>")
                            If CType(oContent, RtfVisualText).Format.IsItalic Then SimpleHtml.Append("</i>")
                            If CType(oContent, RtfVisualText).Format.IsBold Then SimpleHtml.Append("</b>")
                        End If
                    End If
                Next

                If isEmptyP Then SimpleHtml.Append("</p>")

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            Finally
                ' Set in Finally, so if conversion fails after some content was written the
                ' partial markup is still returned.
                If Not isEmpty Then
                    returnVal = SimpleHtml.ToString()
                End If
            End Try

            Return returnVal
        End Function

        ''' <summary>
        ''' Saves the picture into Info.SubFolder with a name from Info.AppendPicture and returns an
        ''' img tag for it; the caller keeps ownership of the Image and save errors are not caught
        ''' here.
        ''' </summary>
        Public Function SimpleHTMLFromImage(ByVal imaPicture As Image) As String Implements IRtfToSimpleHtmlConverter.SimpleHTMLFromImage
            Dim HtmlString As String = "<img src=""{0}"" alt=""{1}"" />"

            Dim sDestinFolder = Me.TempPath & "\OPF\" & Me.Info.SubFolder
            Dim sFileName = String.Empty

            ' JPEG, PNG and GIF keep their format and extension; any other raw format, such as
            ' BMP, is re-encoded as PNG.
            Select Case imaPicture.RawFormat.ToString
                Case ImageFormat.Jpeg.ToString
                    sFileName = Me.Info.AppendPicture("jpg")
                    imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Jpeg)

                Case ImageFormat.Png.ToString
                    sFileName = Me.Info.AppendPicture("png")
                    imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Png)

                Case ImageFormat.Gif.ToString
                    sFileName = Me.Info.AppendPicture("gif")
                    imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Gif)

                Case Else
                    sFileName = Me.Info.AppendPicture("png")
                    imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Png)
            End Select

            HtmlString = String.Format(HtmlString, sFileName, sFileName)
            Return HtmlString
        End Function

        ''' <summary>
        ''' Same naming and saving as SimpleHTMLFromImage, but decodes the bytes itself, disposes
        ''' the image afterwards and returns an empty string when decoding or saving fails.
        ''' </summary>
        Public Function SimpleHTMLFromByte(ByVal byOrigine() As Byte) As String Implements IRtfToSimpleHtmlConverter.SimpleHTMLFromByte
            Dim HtmlString As String = "<img src=""{0}"" alt=""{1}"" />"

            Dim sDestinFolder = Me.TempPath & "\OPF\" & Me.Info.SubFolder
            Dim sFileName = String.Empty

            Dim imaPicture As Image = Nothing
            Try

                ' The MemoryStream is created inside Try, so an empty or Nothing byte array is
                ' logged and returns an empty string.
                Using msReadImage As New MemoryStream(byOrigine, 0, byOrigine.Length)

                    imaPicture = Image.FromStream(msReadImage)
                    Select Case imaPicture.RawFormat.ToString
                        Case ImageFormat.Jpeg.ToString
                            sFileName = Me.Info.AppendPicture("jpg")
                            imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Jpeg)

                        Case ImageFormat.Png.ToString
                            sFileName = Me.Info.AppendPicture("png")
                            imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Png)

                        Case ImageFormat.Gif.ToString
                            sFileName = Me.Info.AppendPicture("gif")
                            imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Gif)

                        Case Else
                            sFileName = Me.Info.AppendPicture("png")
                            imaPicture.Save(sDestinFolder & sFileName, ImageFormat.Png)
                    End Select

                    HtmlString = String.Format(HtmlString, sFileName, sFileName)
                    msReadImage.Close()
                End Using

            Catch ex As Exception
                HtmlString = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            Finally
                If imaPicture IsNot Nothing Then imaPicture.Dispose()
            End Try

            Return HtmlString
        End Function

        ''' <summary>
        ''' Parses the RTF and interprets it into a text converter that is created once and reused
        ''' across calls; it does not need priInitHTMLConverter, and errors give an empty string.
        ''' </summary>
        Public Overridable Function PlainTextFromRTF(ByVal sRTF As String) As String Implements IRtfToSimpleHtmlConverter.PlainTextFromRTF
            Dim sPlaneTExt As String = String.Empty

            Try
                Dim rtfGroup As IRtfGroup = RtfParserTool.Parse(sRTF)

                If txtConverter Is Nothing Then txtConverter = New Itenso.Rtf.Converter.Text.RtfTextConverter
                RtfInterpreterTool.Interpret(rtfGroup, txtConverter)

                sPlaneTExt = txtConverter.PlainText

            Catch ex As Exception
                sPlaneTExt = String.Empty
                Framework.App.BaseApp.Current.GlobalLogger.Append("Export", Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return sPlaneTExt
        End Function

    End Class

End Namespace
