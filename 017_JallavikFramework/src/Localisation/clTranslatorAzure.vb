Imports System.Security.Permissions
Imports System.Threading
Imports System.Web
Imports System.Xml.Linq
Imports System.Net
Imports System.IO
Imports System.Text
Imports Jallavik.Framework.App


Namespace Jallavik.Framework.Localisation
    ''' <summary>
    ''' Collects interface words through SetWord, each mapped to itself. Translates all keys in one
    ''' TranslateArray call and answers GetWord from the dictionary. Canceled is checked between
    ''' steps; storing an exception sets it.
    ''' </summary>
    Public Class clTranslatorAzure
        Implements ITranslator


        'COSTANTI------------------------------------------------------------
        Public Const TARGET_AREA As String = "Translator"


        'STRUTTURALI------------------------------------------------------------
        Private dicTranslationDictionary As Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Created on first use. proFakeProcess, proTranslateArray and Translate read the field
        ''' directly, so they see Nothing and do nothing until SetWord or GetWord has run.
        ''' </summary>
        Protected Overridable ReadOnly Property TranslationDictionary As Dictionary(Of String, String)
            Get
                'Se serve inizializziamo il dizionario dentro il getter
                If Me.dicTranslationDictionary Is Nothing Then
                    Me.dicTranslationDictionary = New Dictionary(Of String, String)
                End If

                'Restituiamo il dizionario
                Return Me.dicTranslationDictionary
            End Get
        End Property


        'METODI PROTETTI------------------------------------------------------------
        Protected Overridable Function proFakeProcess() As Boolean
            ' Replaces every value with its key reversed, e.g. "Save" becomes "evaS", sleeping 2
            ' seconds per entry, so 30 words take about a minute. Cancellation is checked once per
            ' entry.
            If Me.dicTranslationDictionary IsNot Nothing AndAlso Me.dicTranslationDictionary.Count > 0 Then
                'Fake process
                BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, String.Empty, 0, Me.TranslationDictionary.Count)
                For i As Integer = 0 To Me.dicTranslationDictionary.Count - 1 Step +1
                    If Me.dicTranslationDictionary.ElementAt(i).Key IsNot Nothing Then
                        Dim sKey As String = Me.dicTranslationDictionary.ElementAt(i).Key
                        Dim strChars() As Char = sKey.ToCharArray
                        Array.Reverse(strChars)
                        Me.dicTranslationDictionary(sKey) = New String(strChars)
                        If Me.Canceled Then Exit For
                        Thread.Sleep(2000)
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, sKey, 1, Me.TranslationDictionary.Count)
                    End If
                Next
            End If

            'Restituiamo il tutto
            Return True
        End Function


        ''' <summary>
        ''' Sends every key in one XML request and writes the translations back by position. Returns
        ''' True only when a response was parsed without cancellation.
        ''' </summary>
        Protected Overridable Function proTranslateArray(sLocaleIN As String, sLocaleOUT As String, sToken As String) As Boolean
            Dim boReturn As Boolean = False

            'Prepariamo la richiesta
            Dim wrqRequest As WebRequest = Nothing
            Dim uriTranslatorService As Uri = New Uri("https://api.microsofttranslator.com/V2/Http.svc/TranslateArray")
            ' The template from resources must contain the {from}, {to}, {contenttype} and {texts}
            ' placeholders.
            Dim sRequestTemplate As String = BaseApp.GetString("TranslateArrayRequestBing")

            '<string xmlns="http://schemas.microsoft.com/2003/10/Serialization/Arrays">{0}</string>
            Dim TEMPLATE_STRING_FOR_EXCHANGE_SERVER As String = "    <string xmlns=""http://schemas.microsoft.com/2003/10/Serialization/Arrays"">{0}</string>"
            Dim sbElementTranslateArray As New StringBuilder(1024)
            With Me.dicTranslationDictionary
                For Each strWordToTranslate As String In .Keys
                    sbElementTranslateArray.AppendLine()
                    ' Escape turns &, <, >, quotes and apostrophes into entities, so "Save & Exit"
                    ' keeps the request valid XML.
                    sbElementTranslateArray.AppendFormat(TEMPLATE_STRING_FOR_EXCHANGE_SERVER, System.Security.SecurityElement.Escape(strWordToTranslate))
                Next
            End With
            Dim sTranslateArrayRequestBing As String = sRequestTemplate.Replace("{from}", sLocaleIN)
            Dim sTranslateArrayResponseBing As String = String.Empty
            sTranslateArrayRequestBing = sTranslateArrayRequestBing.Replace("{contenttype}", "text/plain")
            sTranslateArrayRequestBing = sTranslateArrayRequestBing.Replace("{texts}", sbElementTranslateArray.ToString)
            sTranslateArrayRequestBing = sTranslateArrayRequestBing.Replace("{to}", sLocaleOUT)
            If Not Me.Canceled Then

                'Ora che abbiamo la request, andiamo e fargli lo stesso con 
                Dim arrbyteRequestBody As Byte() = Encoding.UTF8.GetBytes(sTranslateArrayRequestBing)
                '
                Dim sSendR As String = BaseApp.GetString("Invio richiesta di traduzione in corso ({0} byte inviati)")
                Dim gidSendR As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(TARGET_AREA, arrbyteRequestBody.Length, String.Format(sSendR, "0"))
                wrqRequest = WebRequest.Create(uriTranslatorService)
                wrqRequest.Headers.Add("Authorization", sToken)
                wrqRequest.ContentType = "text/xml"
                wrqRequest.Method = "POST"
                ' 20000 ms, that is 20 seconds, applies to GetRequestStream and GetResponse.
                wrqRequest.Timeout = 20000
                Using wsm As New IO.MemoryStream(arrbyteRequestBody)
                    Using stmRequest As IO.Stream = wrqRequest.GetRequestStream
                        ' The body is written in 2550-byte chunks: 6000 bytes go out as 2550, 2550
                        ' and 900, with the progress text updated after each chunk.
                        Const intPacketSize As Integer = 2550
                        Dim arrbyteBuffer(intPacketSize - 1) As Byte
                        Dim intBytesRead As Integer = wsm.Read(arrbyteBuffer, 0, intPacketSize)
                        Dim intTotalRead As Integer = intBytesRead
                        Do While intBytesRead > 0
                            stmRequest.Write(arrbyteBuffer, 0, intBytesRead)
                            intBytesRead = wsm.Read(arrbyteBuffer, 0, intPacketSize)
                            intTotalRead += intBytesRead
                            BaseApp.Current.GlobalLogger.LogProgressBar(gidSendR, String.Format(sSendR, intTotalRead.ToString), intBytesRead)
                        Loop
                    End Using
                    wsm.Close()
                End Using
                BaseApp.Current.GlobalLogger.PopProgressBar(gidSendR)
            End If

            'Ci siamo, riceviamo la risposta
            If Not Me.Canceled AndAlso wrqRequest IsNot Nothing Then
                Using wrsResponse As WebResponse = wrqRequest.GetResponse
                    Dim sReceiveR As String = BaseApp.GetString("Ricezione traduzione in corso ({0} byte ricevuti)")
                    Dim gidReceiveR As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(TARGET_AREA, CInt(wrsResponse.ContentLength), String.Format(sReceiveR, "0"))
                    Using stmResult As IO.Stream = wrsResponse.GetResponseStream()
                        Using wsm As New IO.MemoryStream
                            Const intPacketSize As Integer = 2550
                            Dim arrbyteBuffer(intPacketSize - 1) As Byte
                            Dim intBytesRead As Integer = stmResult.Read(arrbyteBuffer, 0, intPacketSize)
                            Dim intTotalRead As Integer = intBytesRead
                            Do While intBytesRead > 0
                                wsm.Write(arrbyteBuffer, 0, intBytesRead)
                                intBytesRead = stmResult.Read(arrbyteBuffer, 0, intPacketSize)
                                intTotalRead += intBytesRead
                                BaseApp.Current.GlobalLogger.LogProgressBar(gidReceiveR, String.Format(sReceiveR, intTotalRead.ToString))
                            Loop
                            ' The whole body is buffered before decoding, so a multi-byte UTF-8
                            ' character split across two chunks still decodes correctly.
                            sTranslateArrayResponseBing = Encoding.UTF8.GetString(wsm.ToArray)
                            wsm.Close()
                            BaseApp.Current.GlobalLogger.LogProgressBar(gidReceiveR, String.Format(sReceiveR, intTotalRead.ToString), 1)
                        End Using
                    End Using
                    BaseApp.Current.GlobalLogger.PopProgressBar(gidReceiveR)
                End Using
            End If

            If Not Me.Canceled AndAlso Not String.IsNullOrEmpty(sTranslateArrayResponseBing) Then

                'Traduzione
                Dim docTranslateArrayResponseBing As XDocument = XDocument.Parse(sTranslateArrayResponseBing)
                Dim nameSpaceMSTranslatorService As XNamespace = "http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2"
                ' Alignment rule: entries come back in the order of the request, which was built
                ' from Keys. ElementAt walks the same dictionary, so it must not gain or lose keys
                ' between building the request and this loop.
                Dim intKeyIdx As Integer = 0 'XSD simile a Vector ed allineato. Usiamo l'indice per allinearci alle keys che abbiamo precedentemente estratto e rispedito.
                '================================================================================================================
                '<TranslateArrayResponse>
                '<OriginalTextSentenceLengths xmlns:a="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2">
                '   <a:int xmlns:i="http://www.w3.org/2001/XMLSchema-instance">32</a:int>
                '</OriginalTextSentenceLengths>
                '<TranslatedText xmlns="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2">Meeting Challengers</TranslatedText>
                '<TranslatedTextSentenceLengths xmlns:a="http://schemas.datacontract.org/2004/07/Microsoft.MT.Web.Service.V2">
                '   <a:int xmlns:i="http://www.w3.org/2001/XMLSchema-instance">16</a:int>
                '</TranslatedTextSentenceLengths>
                '</TranslateArrayResponse>
                '================================================================================================================
                '
                BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, String.Empty, 0, Me.dicTranslationDictionary.Count)
                ' Every TranslateArrayResponse advances the index by one even when it has no
                ' TranslatedText, which keeps later entries aligned.
                For Each tagTranslateArrayResponse In docTranslateArrayResponseBing.Descendants(nameSpaceMSTranslatorService + "TranslateArrayResponse")
                    ' Ad ogni iterazione troviamo un oggetto <TranslateArrayResponse>, e quindi vi è al suo interno la coppia 
                    ' <TranslatedText> con la traduzione
                    Dim sTranslateText As String = String.Empty
                    For Each tag In tagTranslateArrayResponse.Elements(nameSpaceMSTranslatorService + "TranslatedText")
                        ' More responses than keys make ElementAt throw; Translate catches that
                        ' and reports failure.
                        If Me.dicTranslationDictionary.ElementAt(intKeyIdx).Key IsNot Nothing Then
                            sTranslateText = Me.dicTranslationDictionary.ElementAt(intKeyIdx).Key
                            Me.dicTranslationDictionary(sTranslateText) = tag.Value
                        End If
                    Next
                    intKeyIdx += 1
                    BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, sTranslateText, 1, Me.dicTranslationDictionary.Count)
                    If Me.Canceled Then Exit For
                Next
                ' After a cancel, the words already processed keep their translation and the rest
                ' keep themselves, but the result is False.
                boReturn = Not Me.Canceled
            End If

            'Restituiamo il tutto
            Return boReturn
        End Function


        'COSTRUTTORE------------------------------------------------------------
        Public Sub New()
            MyBase.New()
        End Sub


        'PROPRIETA'------------------------------------------------------------
        Private exLastException As Exception = Nothing
        Public Overridable Property LastException As Exception Implements ITranslator.LastException
            Get
                Return exLastException
            End Get
            Protected Set(value As Exception)
                exLastException = value
                ' Any non-null exception also cancels the remaining steps; setting Nothing does
                ' not clear Canceled.
                If Me.exLastException IsNot Nothing Then Me.Canceled = True
            End Set
        End Property

        Private boCanceled As Boolean = False
        ''' <summary>
        ''' This class never resets the flag. A caller must set it back to False before translating
        ''' again on the same instance.
        ''' </summary>
        Public Overridable Property Canceled As Boolean Implements ITranslator.Canceled
            Get
                Return boCanceled
            End Get
            Set(value As Boolean)
                boCanceled = value
            End Set
        End Property


        'METODI PUBBLICI------------------------------------------------------------
        Public Function GetWord(sOriginalWord As String) As String Implements ITranslator.GetWord
            Dim strReturn As String = String.Empty

            'Cerchiamo la traduzione, se non trovata restituiamo la parola originale
            If Not Me.TranslationDictionary.TryGetValue(sOriginalWord, strReturn) Then
                strReturn = sOriginalWord
                'Se abbiamo trovato qualcosa, correggiamo magari il case
            ElseIf sOriginalWord = sOriginalWord.ToUpperInvariant Then
                strReturn = strReturn.ToUpperInvariant
            ElseIf sOriginalWord = sOriginalWord.ToLowerInvariant Then
                strReturn = strReturn.ToLowerInvariant
            End If

            'Restituiamo il tutto
            Return strReturn
        End Function

        Public Function GetWord(sOriginalWord As String, iMaxLen As Integer) As String Implements ITranslator.GetWord
            'restituiamo la versione eventualmente troncata
            Dim strReturn = Me.GetWord(sOriginalWord)
            ' Zero or negative means no limit. "Impostazioni" with 8 gives "Impostaz".
            If iMaxLen > 0 AndAlso strReturn.Length > iMaxLen Then strReturn = strReturn.Substring(0, iMaxLen)
            Return strReturn
        End Function

        Public Sub SetWord(sNewWord As String) Implements ITranslator.SetWord
            'Aggiungiamo se mancante la parola con la sua traduzione "in se"
            If Not Me.TranslationDictionary.ContainsKey(sNewWord) Then
                ' Keys compare case-sensitively, so "Save" and "SAVE" are separate entries. The
                ' self-mapping makes GetWord return the original until a translation arrives.
                Me.TranslationDictionary.Add(sNewWord, sNewWord)
            End If
        End Sub

        ''' <summary>
        ''' Returns True also when there is nothing to translate. Network, token and XML errors are
        ''' logged, stored in LastException (which cancels) and reported as False. The closing
        ''' progress message is always written.
        ''' </summary>
        Public Function Translate(sLocaleIN As String, sLocaleOUT As String) As Boolean Implements ITranslator.Translate
            Dim boReturn As Boolean = True
            Try
                If Me.dicTranslationDictionary IsNot Nothing AndAlso Me.dicTranslationDictionary.Count > 0 Then

                    'Prepariamo e gestiamo la barra di avanzamento
                    BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, String.Empty, 0, Me.dicTranslationDictionary.Count)

                    'Prepariamo la connessione al servizio
                    Dim objMicrosoftCognitiveServicesSSO As New clAzureAuthToken("YOUR_SUBSCRIPTION_KEY")
                    Dim strToken As String = objMicrosoftCognitiveServicesSSO.GetAccessToken
                    If Not Me.Canceled Then boReturn = proTranslateArray(sLocaleIN, sLocaleOUT, strToken)
                End If
            Catch ex As Exception
                Me.LastException = ex 'Si ferma tutto
                BaseApp.Current.GlobalLogger.Append(TARGET_AREA, ex)
                boReturn = False
            Finally
                BaseApp.Current.GlobalLogger.LogFirstProgressBar(TARGET_AREA, BaseApp.GetString(If(boReturn, "Traduzione completata", "Traduzione fallita")))
            End Try
            Return boReturn
        End Function


        '''<summary>
        ''' Gestione del token di autenticazione per i servizi di traduzione Microsoft.
        '''</summary>
        Protected Class clAzureAuthToken

            'Costanti-------------------------------------------------------------------------------
            Private Const OCP_APIM_SUBSCRIPTION_KEY_HEADER As String = "Ocp-Apim-Subscription-Key"

            'Singleton----------------------------------------------------------------------------------
            Protected Shared ReadOnly Property ServiceUrl As Uri
                Get
                    If uServiceUrl Is Nothing Then
                        uServiceUrl = New Uri("https://api.cognitive.microsoft.com/sts/v1.0/issueToken")
                    End If
                    Return uServiceUrl
                End Get
            End Property
            Private Shared uServiceUrl As Uri
            '
            Protected Shared ReadOnly Property TokenCacheDuration As TimeSpan
                Get
                    ' TimeSpan.Zero marks the value as unset; the first read makes it 5 minutes.
                    If tsTokenCacheDuration = TimeSpan.Zero Then
                        tsTokenCacheDuration = New TimeSpan(0, 5, 0)
                    End If
                    Return tsTokenCacheDuration
                End Get
            End Property
            Private Shared tsTokenCacheDuration As TimeSpan

            'Strutturali-------------------------------
            Private sSubscriptionKey As String
            Private iRequestStatusCode As HttpStatusCode
            Private sStoredTokenValue As String
            Private dtStoredTokenTime As DateTime


            'Proprietà-------------------------------------------------------------------------
            Public Overridable Property SubscriptionKey As String
                Get
                    Return Me.sSubscriptionKey
                End Get
                Protected Set(value As String)
                    Me.sSubscriptionKey = value
                End Set
            End Property
            Public Overridable Property RequestStatusCode As HttpStatusCode
                Get
                    Return Me.iRequestStatusCode
                End Get
                Protected Set(ByVal value As HttpStatusCode)
                    iRequestStatusCode = value
                End Set
            End Property


            'Metodi pubblici----------------------------------
            Public Function GetAccessToken() As String
                Dim sReturn As String = String.Empty
                If Not String.IsNullOrEmpty(Me.SubscriptionKey) Then

                    ' Re-use the cached token if there is one.
                    If (DateAndTime.Now - Me.StoredTokenTime) < TokenCacheDuration Then
                        Return Me.StoredTokenValue
                    End If

                    'Se siamo qui dobiamo andare diretti verso Microsoft a richiedere un token rinnovato
                    Dim gid As Guid = BaseApp.Current.GlobalLogger.PushProgressBar(TARGET_AREA, 2, BaseApp.GetString("Invio richiesta autenticazione al servizio di traduzione"))
                    Dim oWebRequest As WebRequest = WebRequest.Create(ServiceUrl)
                    oWebRequest.Method = WebRequestMethods.Http.Post
                    oWebRequest.ContentType = String.Empty
                    ' The token request is an empty POST; the key travels only in the header.
                    oWebRequest.ContentLength = 0
                    oWebRequest.Headers.Add(OCP_APIM_SUBSCRIPTION_KEY_HEADER, Me.SubscriptionKey)
                    oWebRequest.Timeout = 20000
                    ' GetResponse throws on an error status, so RequestStatusCode becomes OK only
                    ' on success and otherwise keeps its previous value.
                    Using oWebResponse As WebResponse = oWebRequest.GetResponse()
                        Me.RequestStatusCode = HttpStatusCode.OK
                        Dim sReceiveR As String = BaseApp.GetString("Ricezione token di autorizzazione in corso ({0} byte ricevuti)")
                        BaseApp.Current.GlobalLogger.LogProgressBar(gid, String.Format(sReceiveR, "0"), 0, CInt(oWebResponse.ContentLength))
                        Using stmResult As IO.Stream = oWebResponse.GetResponseStream()
                            Using wsm As New IO.MemoryStream
                                Const intPacketSize As Integer = 255
                                Dim arrbyteBuffer(intPacketSize - 1) As Byte
                                Dim intBytesRead As Integer = stmResult.Read(arrbyteBuffer, 0, intPacketSize)
                                Dim intTotalRead As Integer = intBytesRead
                                Do While intBytesRead > 0
                                    wsm.Write(arrbyteBuffer, 0, intBytesRead)
                                    intBytesRead = stmResult.Read(arrbyteBuffer, 0, intPacketSize)
                                    intTotalRead += intBytesRead
                                    BaseApp.Current.GlobalLogger.LogProgressBar(gid, String.Format(sReceiveR, intTotalRead.ToString))
                                Loop
                                Dim strResponse As String = Encoding.UTF8.GetString(wsm.ToArray)
                                wsm.Close()
                                ' The timestamp is taken after the body arrived, so the 5-minute
                                ' window starts when the token was received.
                                Me.StoredTokenTime = DateAndTime.Now
                                ' Stored with the "Bearer " prefix so it can be put straight into
                                ' the Authorization header.
                                Me.StoredTokenValue = "Bearer " & strResponse
                                sReturn = Me.StoredTokenValue
                                BaseApp.Current.GlobalLogger.LogProgressBar(gid, String.Format(sReceiveR, intTotalRead.ToString), 1)
                            End Using
                        End Using
                    End Using
                    BaseApp.Current.GlobalLogger.PopProgressBar(gid)
                End If
                Return sReturn
            End Function
            '
            Protected Overridable Property StoredTokenValue As String
                Get
                    Return Me.sStoredTokenValue
                End Get
                Set(value As String)
                    Me.sStoredTokenValue = value
                End Set
            End Property
            '
            Protected Overridable Property StoredTokenTime As DateTime
                Get
                    Return Me.dtStoredTokenTime
                End Get
                Set(value As DateTime)
                    Me.dtStoredTokenTime = value
                End Set
            End Property

            'COSTRUTTORE-------------------------------------
            Public Sub New(sSubscriptionKeyNEW As String)
                ' Rejects both Nothing and empty. The empty check in GetAccessToken only matters
                ' if a subclass clears the key through the protected setter.
                If String.IsNullOrEmpty(sSubscriptionKeyNEW) Then Throw New ArgumentNullException("sSubscriptionKeyNEW", "A subscription key is required")
                sSubscriptionKey = sSubscriptionKeyNEW
                ' InternalServerError stands for "no successful request yet" until a token is
                ' received.
                iRequestStatusCode = HttpStatusCode.InternalServerError
                sStoredTokenValue = String.Empty
                dtStoredTokenTime = DateTime.MinValue
            End Sub

        End Class

    End Class
End Namespace
