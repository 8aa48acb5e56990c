Imports Jallavik.Framework.App

Namespace Export
    ''' <summary>
    ''' Classe ancestor generica per ottenere il preview delle data rows supportate.
    ''' </summary>
    ''' <typeparam name="TDataRow">Il tipo di datarow da gestire.</typeparam>
    Public MustInherit Class absPreview(Of TDataRow As DataRow)
        Private Const TRANS_BY_COLUMN_METHOD As Boolean = False

        Protected Const LANG_FORMULA As String = "LocalReportFormula"

        ''' <summary>
        ''' The data source is read once, when the instance is created. Later changes to the
        ''' application's LocalReportDataSource are not seen by this instance.
        ''' </summary>
        Private dsLocalReport As DataSet = BaseApp(Of Macchine.App.CEMApp).Current.LocalReportDataSource

#Region " Formatted String Methods "

        ''' <summary>
        '''     Dammi la rappresentazione del DAO sotto forma di stringa.
        ''' </summary>
        ''' <param name="rowsSource">L'oggetto da usare per il preview.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        ''' <remarks>
        '''     Da fare l'override per mettere i singoli campi separati per etichetta.
        ''' </remarks>
        Public MustOverride Overloads Function ToFormattedString(
        ByVal rowsSource As TDataRow()) As String

        ''' <summary>
        '''     Dammi la rappresentazione del DAO sotto forma di stringa.
        ''' </summary>
        ''' <param name="rowSource">Il subject da usare per il preview.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        ''' <remarks>
        '''     Da fare l'override per mettere i singoli campi separati per etichetta.
        ''' </remarks>
        Public MustOverride Overloads Function ToFormattedString(
        ByVal rowSource As TDataRow) As String

#End Region

#Region " Plain Text Methods "

        ''' <summary>
        '''     Dammi la rappresentazione del DAO sotto forma di stringa.
        ''' </summary>
        ''' <param name="rowsSource">L'oggetto da usare per il preview.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        ''' <remarks>
        '''     Da fare l'override per mettere i singoli campi separati per virgola su di una sola riga.
        ''' </remarks>
        Public MustOverride Overloads Function ToPlainTextString(
        ByVal rowsSource As TDataRow()) As String

        ''' <summary>
        '''     Dammi la rappresentazione del DAO sotto forma di stringa.
        ''' </summary>
        ''' <param name="rowSource">Il source da usare per il preview.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        ''' <remarks>
        '''     Da fare l'override per mettere i singoli campi separati per virgola su di una sola riga.
        ''' </remarks>
        Public MustOverride Overloads Function ToPlainTextString(
        ByVal rowSource As TDataRow) As String

#End Region

        ''' <summary>
        '''     Il nome della tabella di localizzazione da usare.
        ''' </summary>
        Public MustOverride ReadOnly Property LocaleTableName() As String

        Private sLocalizzazione As String = "IT"
        ''' <summary>
        '''     Permetti all'utente di modificare la traduzione del testo proposto dai reports.
        ''' </summary>
        ''' <remarks>
        '''     Di default dò la traduzione in Italiano.
        ''' </remarks>
        Public Overridable Property Localizzazione() As String
            Get
                Return Me.sLocalizzazione
            End Get
            Set(ByVal value As String)
                ' Trimming and upper-casing make " it" and "IT" the same value. This keeps the
                ' comparisons with "IT" consistent, as well as the "Text" column suffix. A blank
                ' value falls back to "IT".
                value = If(value, String.Empty).Trim.ToUpperInvariant()
                If String.IsNullOrEmpty(value) Then
                    value = "IT"
                End If
                ' The cache is not keyed by language. Entries stored under the old
                ' language would be returned for the new one, so the cache is emptied whenever the
                ' value actually changes.
                If value <> Me.sLocalizzazione Then
                    Me.sLocalizzazione = value
                    ' The cache is created lazily by LocaleCache, so it may still be Nothing here.
                    If dicLocaleCache IsNot Nothing Then Me.dicLocaleCache.Clear()
                End If
            End Set
        End Property

        Private dicLocaleCache As Dictionary(Of String, String) = Nothing

        Protected Overridable ReadOnly Property LocaleCache() As Dictionary(Of String, String)
            Get
                If Me.dicLocaleCache Is Nothing Then
                    ' Starts with room for 100 codes; it grows as needed.
                    Me.dicLocaleCache = New Dictionary(Of String, String)(100)
                End If
                Return Me.dicLocaleCache
            End Get
        End Property

#Region " Overloads Per Default "

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        Protected Overridable Overloads Function proTrans(ByVal sCI As String, ByVal sDefaultValue As String) As String
            ' The shorter overloads default to the row-based lookup without forcing, so "IT"
            ' returns sDefaultValue unchanged.
            Return Me.proTrans(sCI, sDefaultValue, Me.LocaleTableName, False, False)
        End Function

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <param name="sLocaleTable">La tabella da usare.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        Protected Overridable Overloads Function proTrans(ByVal sCI As String, ByVal sDefaultValue As String, ByVal sLocaleTable As String) As String
            Return Me.proTrans(sCI, sDefaultValue, sLocaleTable, False, False)
        End Function

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <param name="sLocaleTable">La tabella da usare.</param>
        ''' <param name="boForce">Indica se forzare la ricerca anche quando la localizzazione è ITA.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        Protected Overridable Overloads Function proTrans(
        ByVal sCI As String,
        ByVal sDefaultValue As String,
        ByVal sLocaleTable As String,
        ByVal boForce As Boolean) As String
            Return Me.proTrans(sCI, sDefaultValue, sLocaleTable, boForce, False)
        End Function

#End Region

#Region " Overload Per Riga o Colonna "

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <param name="sLocaleTable">La tabella da usare.</param>
        ''' <param name="boForce">Indica se forzare la ricerca anche quando la localizzazione è ITA.</param>
        ''' <param name="boByColumn">Indica se fare la ricerca della traduzione per mezzo delle colonne.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        Protected Overridable Overloads Function proTrans(
        ByVal sCI As String,
        ByVal sDefaultValue As String,
        ByVal sLocaleTable As String,
        ByVal boForce As Boolean,
        ByVal boByColumn As Boolean) As String
            Dim sRet As String
            ' Chooses between a per-language column layout ("Text" plus language) and a
            ' Name/Locale/Value row layout.
            If boByColumn Then
                sRet = Me.proTransByColumn(sCI, sDefaultValue, sLocaleTable, boForce)
            Else
                sRet = Me.proTransByRow(sCI, sDefaultValue, sLocaleTable, boForce)
            End If
            Return sRet
        End Function

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato usando il tool standard.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <param name="sLocaleTable">La tabella da usare.</param>
        ''' <param name="boForce">Indica se forzare la ricerca anche quando la localizzazione è ITA.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        ''' <remarks>Da usare in particolare per localReport.</remarks>
        Protected Overridable Overloads Function proTransByColumn(
        ByVal sCI As String,
        ByVal sDefaultValue As String,
        ByVal sLocaleTable As String,
        ByVal boForce As Boolean) As String
            Dim sRet As String = sDefaultValue

            ' With "IT" and no force, no lookup is done: the default text is returned as-is.
            If (Me.Localizzazione <> "IT") Or boForce Then
                ' Cerchiamo la traduzione del testo descrittivo della costante.
                If Not String.IsNullOrEmpty(sCI) Then
                    ' Entries are keyed by table and code, so each table keeps its own text.
                    ' Misses are never cached, so codes with no translation are looked up again
                    ' on every call.
                    Dim sKey As String = sLocaleTable & vbNullChar & sCI
                    If Me.LocaleCache.ContainsKey(sKey) Then
                        sRet = Me.LocaleCache(sKey)
                    Else
                        Try
                            If Me.dsLocalReport.Tables.Contains(sLocaleTable) Then
                                Dim dt As DataTable = Me.dsLocalReport.Tables(sLocaleTable)
                                ' For example, Localizzazione "EN" reads column "TextEN". A
                                ' language with no such column yields the default.
                                Dim sCol As String = "Text" & Me.Localizzazione
                                If dt.Columns.Contains(sCol) Then
                                    ' Rows.Find needs a primary key on the table. Without one it
                                    ' throws; the exception is logged below and the default is
                                    ' returned.
                                    Dim dr As DataRow = dt.Rows.Find(sCI)
                                    If dr IsNot Nothing Then
                                        If Not dr.IsNull(sCol) Then
                                            ' Here a value that trims to empty is still cached and
                                            ' returned as empty text. The row method instead falls
                                            ' back to the default.
                                            sRet = dr(sCol).ToString.Trim()

                                            ' Salvo per la prossima richiesta.
                                            Me.LocaleCache.Add(sKey, sRet)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Any failure leaves sRet at the default. Nothing is cached, so the
                            ' lookup is retried on the next call.
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    End If
                End If
            End If

            Return sRet
        End Function

        ''' <summary>
        '''     Proponi la traduzione del codice di stringa indicato usando il tool standard.
        ''' </summary>
        ''' <param name="sCI">Il codice interno da tradurre.</param>
        ''' <param name="sDefaultValue">Il valore da presentare in caso non ci sia una traduzione possibile.</param>
        ''' <param name="sLocaleTable">La tabella da usare.</param>
        ''' <param name="boForce">Indica se forzare la ricerca anche quando la localizzazione è ITA.</param>
        ''' <returns>Il risultato dell'operazione.</returns>
        Protected Overridable Overloads Function proTransByRow(
        ByVal sCI As String,
        ByVal sDefaultValue As String,
        ByVal sLocaleTable As String,
        ByVal boForce As Boolean) As String
            Dim sRet As String = sDefaultValue

            If (Me.Localizzazione <> "IT") Or boForce Then
                ' Cerchiamo la traduzione del testo descrittivo della costante.
                If Not String.IsNullOrEmpty(sCI) Then
                    Dim sKey As String = sLocaleTable & vbNullChar & sCI
                    If Me.LocaleCache.ContainsKey(sKey) Then
                        sRet = Me.LocaleCache(sKey)
                    Else
                        Try
                            If Me.dsLocalReport.Tables.Contains(sLocaleTable) Then
                                Dim dt As DataTable = Me.dsLocalReport.Tables(sLocaleTable)
                                ' Single quotes are doubled for the DataTable expression syntax,
                                ' so a code like l'ora becomes 'l''ora' in the filter.
                                Dim sFilter As String = String.Format(" Name = '{0}' AND Locale = '{1}' ",
                                                                      sCI.Replace("'", "''"), Me.Localizzazione.Replace("'", "''"))
                                ' When several rows match the same Name and Locale, the one with
                                ' the greatest Value in descending sort order is used.
                                Dim drs() As DataRow = dt.Select(sFilter, " Value DESC ")
                                If drs IsNot Nothing Then
                                    If drs.Length > 0 Then
                                        Dim dr As DataRow = drs(0)
                                        If Not dr.IsNull("Value") Then
                                            sRet = dr("Value").ToString.Trim()
                                            ' Only non-empty translations are cached. A blank
                                            ' Value returns the default and is looked up again
                                            ' next time.
                                            If Not String.IsNullOrEmpty(sRet) Then
                                                Me.LocaleCache.Add(sKey, sRet)
                                            Else
                                                sRet = sDefaultValue
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Any failure leaves the default in sRet, and nothing is cached for
                            ' this code.
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    End If
                End If
            End If

            Return sRet
        End Function

#End Region


    End Class

End Namespace
