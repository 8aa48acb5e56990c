' Holds a report's parameters in a dictionary keyed by name and copies recognised values into
' typed properties as each one is set. A three-column lookup table is used for single-string
' translation, a four-column table for per-locale formulas, and two locale strings and a source
' DataSet are kept alongside. TranslateSingleValue looks up one name in the destination locale and
' falls back to a default. TranslateReportFormula turns the formula table into one Select Case
' text per formula name and hands each text to the derived class's AssignSingleFormula. The tables
' and locale strings must be set, through the indexer or by a derived class, before either method
' is called; otherwise the methods return their defaults.
Imports System.Text
Imports Jallavik.Framework.UI.Reports
Namespace Reports
    ''' <summary>
    ''' Derived classes supply TranslateReport and AssignSingleFormula, while the lookup and
    ''' formula-building logic here reads only the protected-set properties below.
    ''' </summary>
    Public MustInherit Class absReportClassHelper
#Region "Declarations"
#Region "Constants"

#End Region
#Region "Variables"
        ''' <summary>
        ''' Created on the first indexer assignment with the default comparer, so keys are
        ''' case-sensitive here even though proSetSpecificProperty compares names in lower case.
        ''' </summary>
        Private dicReportParameter As Dictionary(Of String, Object) = Nothing

        ''' <summary>
        ''' Rows need Name, Locale and Value columns; TranslateSingleValue filters them by
        ''' sLocaleDestination.
        ''' </summary>
        Private tableLocalisationTable As DataTable = Nothing
        Private sLocaleDestination As String = String.Empty

        ''' <summary>
        ''' Rows need Name, Value, Locale and ReportName columns; TranslateReportFormula writes
        ''' sLocaleDataSourceField verbatim after "Select Case" as the expression being switched on.
        ''' </summary>
        Private tableFormulaLocalisationTable As DataTable = Nothing
        Private sLocaleDataSourceField As String = String.Empty

        Private dsDataSetSource As DataSet = Nothing 'useful because this is common to all kind of reports

#End Region
#Region "Properties"
#Region "Public"
        ''' <summary>
        ''' Reading an unknown name, or any name before the first assignment, returns Nothing.
        ''' </summary>
        Default Public Overridable Property [ReportParameter](ByVal sName As String) As Object
            Get
                Dim objValue As Object = Nothing
                If Me.dicReportParameter IsNot Nothing AndAlso
                                Me.dicReportParameter.Count > 0 AndAlso
                                Not Me.dicReportParameter.TryGetValue(sName, objValue) Then
                    objValue = Nothing
                End If

                Return objValue
            End Get
            Set(ByVal value As Object)
                ' Setting an existing name to Nothing removes it, and a new name with Nothing is
                ' not stored, so once the dictionary exists it keeps only non-null values.
                If Me.dicReportParameter IsNot Nothing Then
                    'Update already existing value
                    If Not Me.dicReportParameter.ContainsKey(sName) Then
                        If value IsNot Nothing Then
                            Me.dicReportParameter.Add(sName, value)
                        End If
                    Else
                        If value IsNot Nothing Then
                            Me.dicReportParameter(sName) = value
                        Else
                            Me.dicReportParameter.Remove(sName)
                        End If
                    End If
                Else
                    ' The first assignment creates the dictionary and stores the pair as given,
                    ' Nothing included; in every case the value then goes to
                    ' proSetSpecificProperty, which may copy it into a typed property.
                    Me.dicReportParameter = New System.Collections.Generic.Dictionary(Of String, [Object])()
                    Me.dicReportParameter.Add(sName, value)
                End If

                'Do useful things in properties bases on fields name
                Me.proSetSpecificProperty(sName, value)
            End Set
        End Property

        ''' <summary>
        ''' With protected setters, outside code can fill these only indirectly, by passing suitable
        ''' values through the indexer.
        ''' </summary>
        Public Overridable Property LocalisationTable() As DataTable
            Get
                Return Me.tableLocalisationTable
            End Get

            Protected Set(ByVal value As DataTable)
                Me.tableLocalisationTable = value
            End Set
        End Property
        Public Overridable Property LocaleDestination() As String
            Get
                Return Me.sLocaleDestination
            End Get

            Protected Set(ByVal value As String)
                Me.sLocaleDestination = value
            End Set
        End Property

        Public Overridable Property FormulaLocalisationTable() As DataTable
            Get
                Return Me.tableFormulaLocalisationTable
            End Get

            Protected Set(ByVal value As DataTable)
                Me.tableFormulaLocalisationTable = value
            End Set
        End Property
        Public Overridable Property LocaleDataSourceField() As String
            Get
                Return Me.sLocaleDataSourceField
            End Get

            Protected Set(ByVal value As String)
                Me.sLocaleDataSourceField = value
            End Set
        End Property

        Public Overridable Property DataSetSource() As DataSet
            Get
                Return Me.dsDataSetSource
            End Get

            Protected Set(ByVal value As DataSet)
                Me.dsDataSetSource = value
            End Set
        End Property

#End Region
#Region "Protected"

#End Region
#End Region
#End Region
#Region "Methods"
#Region "Public"
        'This function is useful to be overrided by the derivate report class
        Public MustOverride Function TranslateReport() As Boolean

        ''' <summary>
        ''' Returns the Value of a matching row, or sDefaultValue when the table is absent or empty,
        ''' no row matches, or anything throws; a matching row whose Value is null yields an empty
        ''' string rather than the default.
        ''' </summary>
        Public Overridable Function TranslateSingleValue(ByVal sName As String,
                                                         ByVal sDefaultValue As String) As String
            Dim sValue As String = sDefaultValue

            Try
                If Me.LocalisationTable IsNot Nothing AndAlso
                        Me.LocalisationTable.Rows.Count > 0 Then

                    ' Name and locale are placed inside single quotes in a DataTable filter
                    ' expression, so a value containing a quote makes Select throw, and the catch
                    ' then returns the default.
                    Dim sFilter As String = String.Format(" Name = '{0}' AND Locale = '{1}' ", sName, Me.LocaleDestination)
                    ' When several rows share a name and locale, the descending sort on Value
                    ' picks the greatest value; of "Bonjour" and "Allo", "Bonjour" is returned.
                    Dim aryRows() As DataRow = Me.LocalisationTable.Select(sFilter, " Value DESC ")

                    If aryRows IsNot Nothing AndAlso
                    aryRows.Length > 0 Then

                        Dim table As DataRow = aryRows(0)
                        sValue = If(table.IsNull("Value"), String.Empty, table("Value").ToString())

                        ' Both outcomes are logged at Info severity with the locale, the name, the
                        ' default and the resulting string.
                        Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("ReportClassHelper", Framework.Core.Log.enGlobalLoggerSeverity.Info,
                                                                                    "Found translatation ({0}) for {1} = '{2}' --> '{3}'",
                                                                                    Me.LocaleDestination,
                                                                                    sName,
                                                                                    sDefaultValue,
                                                                                    sValue)
                    Else
                        Framework.App.BaseApp.Current.GlobalLogger.AppendFormatLine("ReportClassHelper", Framework.Core.Log.enGlobalLoggerSeverity.Info,
                                                                                    "Not found translatation ({0}) for {1} = '{2}' <-- '{3}'",
                                                                                    Me.LocaleDestination,
                                                                                    sName,
                                                                                    sDefaultValue,
                                                                                    sValue)
                    End If
                End If
            Catch ex As Exception
                sValue = sDefaultValue
            End Try

            Return sValue
        End Function
        ''' <summary>
        ''' Overload that falls back to an empty string, so an untranslated name yields "".
        ''' </summary>
        Public Overridable Function TranslateSingleValue(ByVal sName As String) As String
            Return Me.TranslateSingleValue(sName, String.Empty)
        End Function

        ''' <summary>
        ''' The derived class applies one built Select Case text to the formula of the given name;
        ''' TranslateReportFormula adds only positive returns to its total.
        ''' </summary>
        Public MustOverride Function AssignSingleFormula(ByVal sName As String,
                                                         ByVal sFormula As String,
                                                         ByVal sReportName As String) As Integer
        'Substitute the "Formula" code with the concatenated values of formula defined in the Reports.Formula table
        Public Overridable Function TranslateReportFormula() As Integer
            ' The result is the sum of positive AssignSingleFormula returns, or 0 when there is
            ' nothing to translate. If any step throws, the result is Integer.MinValue, which
            ' discards the counts gathered so far even though earlier formulas have already been
            ' assigned.
            Dim iResult As Integer = 0

            Try
                If Me.FormulaLocalisationTable IsNot Nothing AndAlso
                            Me.FormulaLocalisationTable.Rows.Count > 0 Then

                    'Get "selected" rows (based on report name set)
                    Dim sReportName As String = CStr(Me.ReportParameter(Enums.enDefaultReportParameters.reportname.ToString))
                    ' Rows under ReportName "-" apply to every report and are selected together
                    ' with the current report's own rows; the report name is read from the
                    ' parameter whose key is exactly the enum member's name.
                    Dim sFilter As String = String.Format(" ReportName = '{0}' OR ReportName = '-' ", sReportName)
                    ' Rows are grouped by consecutive ReportName and Name, ReportName being the
                    ' primary sort key. A name found both under this report and under "-" is
                    ' therefore built and assigned twice, once per ReportName, in ReportName
                    ' ascending order, so the report's own formula is assigned last.
                    Dim aryRows() As DataRow = Me.FormulaLocalisationTable.Select(sFilter, " ReportName ASC, Name ASC, Locale ASC ")

                    If aryRows IsNot Nothing AndAlso
                                    aryRows.Length > 0 Then

                        ' These track the group being built. Within a group, sCurrentLocale skips
                        ' a repeated locale, so when two rows share a locale only the first
                        ' produces a Case; the Locale sort keeps such rows adjacent.
                        Dim sCurrentFormulaName As String = String.Empty
                        Dim sCurrentReportName As String = String.Empty
                        Dim sCurrentLocale As String = String.Empty

                        ' The end-user locale chooses the Case Else branch. An empty application
                        ' localisation falls back to "IT", and both sides of the comparison are
                        ' upper-cased.
                        Dim enduserLocale As String = If(String.IsNullOrEmpty(Jallavik.Framework.App.BaseApp.Localisation),
                                                        "IT",
                                                        Jallavik.Framework.App.BaseApp.Localisation.ToUpperInvariant())
                        ' formulaCaseSwitch accumulates the current group's Select Case text,
                        ' while formulaCaseElse holds its fallback branch separately so it can be
                        ' appended after all specific Cases, just before End Select.
                        Dim formulaCaseSwitch As StringBuilder = Nothing
                        Dim formulaCaseElse As StringBuilder = Nothing

                        For Each row In aryRows
                            Dim sRowName As String = row.Field(Of String)("Name")
                            Dim sRowLocale As String = row.Field(Of String)("Locale")
                            Dim sRowReportName As String = row.Field(Of String)("ReportName")

                            ' A change of Name or ReportName closes the previous formula's Select Case and
                            ' assigns it before a new one is started. This needs rows with the
                            ' same Name to be adjacent, which the sort above provides.
                            If sRowName <> sCurrentFormulaName OrElse sRowReportName <> sCurrentReportName Then
                                'A formula name change detected
                                If formulaCaseSwitch IsNot Nothing Then
                                    ' Case Else must be the last branch of a Select Case, so it is
                                    ' appended only when the group is closed.
                                    If formulaCaseElse IsNot Nothing Then
                                        formulaCaseSwitch.AppendLine(formulaCaseElse.ToString())
                                        formulaCaseElse = Nothing
                                    End If

                                    formulaCaseSwitch.AppendLine("End Select")
                                    Dim iAffected = Me.AssignSingleFormula(sCurrentFormulaName, formulaCaseSwitch.ToString(), sReportName)
                                    If iAffected > 0 Then
                                        iResult += iAffected
                                    End If
                                End If

                                ' Each group starts a fresh text switching on
                                ' LocaleDataSourceField, and sCurrentLocale is cleared so the
                                ' group's first row always yields a Case.
                                formulaCaseSwitch = New StringBuilder(1024)
                                formulaCaseSwitch.AppendFormat("Select Case {0}", Me.LocaleDataSourceField)
                                formulaCaseSwitch.AppendLine()

                                sCurrentFormulaName = sRowName
                                sCurrentReportName = sRowReportName
                                sCurrentLocale = String.Empty
                            End If

                            If sRowLocale <> sCurrentLocale Then
                                'Same formula name but in a different locale selected--> pad /optimize code if locales are "consecutive"

                                Dim sValue As String = CStr(If(row.IsNull("Value"), String.Empty, row.Field(Of String)("Value")))
                                Dim formula As StringBuilder = Nothing

                                ' A null or empty Value leaves formula as Nothing, which is
                                ' written out as formula = "".
                                If Not String.IsNullOrEmpty(sValue) Then
                                    'Translate the string in a valid char formula code
                                    Dim splitchar As Char() = sValue.ToCharArray()
                                    formula = New StringBuilder(splitchar.Length)

                                    ' Characters outside 32..122, and the double quote, are not
                                    ' kept inside the quoted literal. Each one is emitted as a
                                    ' closed literal, a ChrW call with its code, and a reopened
                                    ' literal. For example a"b becomes a" & ChrW(34) & "b, and é
                                    ' becomes " & ChrW(233) & ". This also applies to {, |, }, ~
                                    ' and every non-ASCII character.
                                    For Each Item In splitchar
                                        Dim iASCII As Integer = System.Convert.ToInt32(Item)
                                        If iASCII >= 32 AndAlso iASCII <= 122 AndAlso iASCII <> 34 Then '!( control || space )->[32,122]   [" -> 34]
                                            'Normal ASCII code / a normal char
                                            formula.Append(Item)
                                        Else
                                            formula.AppendFormat(""" & ChrW({0}) & """, iASCII)
                                        End If
                                    Next
                                End If

                                'New style Case
                                formulaCaseSwitch.AppendFormat("Case ""{0}"", ""{1}""", sRowLocale.ToUpperInvariant(), sRowLocale.ToLowerInvariant())
                                ' For a row with locale EN and Value Hi this writes Case "EN",
                                ' "en" followed by formula = "Hi", so both casings of the field's
                                ' value match.
                                formulaCaseSwitch.AppendLine()

                                formulaCaseSwitch.AppendFormat("formula = ""{0}""", If(formula Is Nothing, String.Empty, formula.ToString()))
                                formulaCaseSwitch.AppendLine()

                                'Add explicit Case Else using enduser Locale
                                If sRowLocale.ToUpperInvariant() = enduserLocale AndAlso
                                                        formulaCaseElse Is Nothing Then
                                    ' Only the group's first row whose locale equals the end-user
                                    ' locale provides Case Else, reusing that row's escaped text.
                                    ' If no row matches, the Select Case has no Case Else.
                                    formulaCaseElse = New StringBuilder(1024)
                                    formulaCaseElse.AppendLine("Case Else")
                                    formulaCaseElse.AppendFormat("formula = ""{0}""", If(formula Is Nothing, String.Empty, formula.ToString()))
                                    formulaCaseElse.AppendLine()
                                End If

                                'make generic "next locale" - for "padding"
                                sCurrentLocale = sRowLocale
                            End If
                        Next

                        ' The loop closes a group only when the next one begins, so the last group
                        ' is closed and assigned here. For rows Title/EN/Hi and Title/IT/Ciao with
                        ' end-user locale IT, the assigned text is Select Case plus the field,
                        ' Case "EN", "en" with formula = "Hi", Case "IT", "it" with formula =
                        ' "Ciao", Case Else with formula = "Ciao", then End Select.
                        If formulaCaseSwitch IsNot Nothing AndAlso
                                        Not String.IsNullOrEmpty(sCurrentFormulaName) Then
                            'Assign the last formula
                            If formulaCaseElse IsNot Nothing Then
                                formulaCaseSwitch.AppendLine(formulaCaseElse.ToString())
                                formulaCaseElse = Nothing
                            End If

                            formulaCaseSwitch.AppendLine("End Select")

                            Dim iAffected = Me.AssignSingleFormula(sCurrentFormulaName, formulaCaseSwitch.ToString(), sReportName)
                            If iAffected > 0 Then
                                iResult += iAffected
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                iResult = Integer.MinValue
            End Try

            Return iResult
        End Function
#End Region
#Region "Protected"
        ''' <summary>
        ''' Classifies each value set through the indexer. A DataTable is recognised by its columns
        ''' whatever the parameter name, while strings and DataSets are recognised by their
        ''' lower-cased parameter name. Unrecognised values stay only in the dictionary. The method
        ''' returns True unless an exception occurs, since bRet starts True and only the catch sets
        ''' it False.
        ''' </summary>
        Protected Overridable Function proSetSpecificProperty(ByVal sName As String,
                                                              ByVal objValue As Object) As Boolean
            Dim bRet As Boolean = True

            Try
                If objValue IsNot Nothing Then
                    sName = sName.ToLowerInvariant()

                    If TypeOf objValue Is DataTable Then
                        Dim table As DataTable = DirectCast(objValue, DataTable)

                        ' Counts, case-insensitively, how many of name, value, locale and
                        ' reportname appear among the columns. Four hits make the table the
                        ' formula table and exactly three make it the single-value table. Name,
                        ' Locale, Value, Comment gives 3; Name, Value, Comment gives 2 and the
                        ' table is ignored. Any three of the four count, so Name, Value,
                        ' ReportName also gives 3.
                        If table.Columns.Count >= 3 Then
                            Dim iFound As Integer = 0

                            For Each col In table.Columns
                                Dim sColumnName As String = DirectCast(col, DataColumn).ColumnName.ToLowerInvariant()
                                If sColumnName = "name" Or sColumnName = "value" _
                                            Or sColumnName = "locale" Or sColumnName = "reportname" Then
                                    iFound += 1
                                End If
                            Next

                            If iFound = 4 Then
                                Me.FormulaLocalisationTable = table
                                bRet = True
                            End If

                            If iFound = 3 Then
                                Me.LocalisationTable = table
                                bRet = True
                            End If
                        End If
                    ElseIf TypeOf objValue Is String Then
                        ' Only the localedestination and localedatasourcefield strings are copied.
                        ' A reportname string stays in the dictionary, and TranslateReportFormula
                        ' reads it back from there.
                        If sName = Enums.enDefaultReportParameters.localedestination.ToString().ToLowerInvariant() Then
                            Me.LocaleDestination = CStr(objValue)
                            bRet = True
                        ElseIf sName = Enums.enDefaultReportParameters.localedatasourcefield.ToString().ToLowerInvariant() Then
                            Me.LocaleDataSourceField = CStr(objValue)
                            bRet = True
                        End If
                    ElseIf TypeOf objValue Is DataSet Then
                        ' The DataSet is copied only under the datasetsource name, in any letter
                        ' case; a DataSet under another name stays only in the dictionary.
                        If sName = Enums.enDefaultReportParameters.datasetsource.ToString().ToLowerInvariant() Then
                            Me.DataSetSource = CType(objValue, DataSet)
                            bRet = True
                        End If
                    End If
                End If
            Catch ex As Exception
                bRet = False
            End Try

            Return bRet
        End Function
#End Region
#End Region
    End Class
End Namespace
