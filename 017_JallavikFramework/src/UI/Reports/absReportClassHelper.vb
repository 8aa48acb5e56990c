#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

#End Region

Namespace Jallavik.Framework.UI.Reports

	''' <summary>
	''' 	The base class to generate a report
	''' </summary>
	Public MustInherit Class absReportClassHelper

#Region " Event Handler "

#End Region

#Region " Class Implementation "

#Region " Public Methods "

		Public MustOverride Function TranslateReport() As Boolean

#End Region

#Region " Public Properties "

		''' <summary>
		'''		Gets or sets a report parameter
		''' </summary>
		Default Public Overridable Property ReportParameter(ByVal sName As String) As Object
			Get

				Dim objReturn As Object = Nothing
				' A missing dictionary, an empty dictionary or an unknown name all give Nothing.
				If (Me.dicReportParameter IsNot Nothing) _
					AndAlso (Me.dicReportParameter.Count > 0) Then

					' try to get the parameter's value from the list if it exists
					If Me.dicReportParameter.TryGetValue(sName, objReturn) = False Then
						objReturn = Nothing
					End If
				End If

				Return objReturn
			End Get
			Set(ByVal value As Object)

				' check the parameter list is available
				If Me.dicReportParameter IsNot Nothing Then

					' A Nothing value never adds a key and deletes an existing one, so the getter
					' returns Nothing either way.
					If Not Me.dicReportParameter.ContainsKey(sName) Then

						'' add a new entry
						If value IsNot Nothing Then Me.dicReportParameter.Add(sName, value)

					Else

						'' update existing entry
						If value IsNot Nothing Then

							Me.dicReportParameter(sName) = value

						Else
							' remove the entry
							Me.dicReportParameter.Remove(sName)
						End If
					End If

				Else
					' create a new dictionary and a new entry
					Me.dicReportParameter = New Dictionary(Of String, Object) From {{sName, value}}
				End If

				' This runs on every set. A Nothing value changes no derived property, so removing
				' a parameter leaves the table, locale or data set in place.
				proSetSpecificProperty(sName, value)
			End Set
		End Property

		''' <summary>
		'''		Gets or sets the Localisation Table
		''' </summary>
		Public Overridable Property LocalisationTable As DataTable
			Get
				Return Me.tableLocalisationTable
			End Get
			Protected Set(ByVal value As DataTable)
				Me.tableLocalisationTable = value
			End Set
		End Property

		''' <summary>
		'''         Gets or sets the LocaleDestination
		''' </summary>
		Public Overridable Property LocaleDestination As String
			Get
				Return Me.sLocaleDestination
			End Get
			Protected Set(ByVal value As String)
				Me.sLocaleDestination = value
			End Set
		End Property

		''' <summary>
		'''         Gets or sets the DataSetSource
		''' </summary>
		Public Overridable Property DataSetSource As DataSet
			Get
				Return Me.dsDataSetSource
			End Get
			Protected Set(ByVal value As DataSet)
				Me.dsDataSetSource = value
			End Set
		End Property

#End Region

#Region " Public Methods "

		''' <summary>
		'''		Returns a translated single value or the default value
		''' </summary>
		''' <param name="sName">Name of the value</param>
		''' <param name="sDefaultValue">Default value of the parameter</param>
		Public Overridable Function TranslateSingleValue(ByVal sName As String, _
												 ByVal sDefaultValue As String) As String

			Dim sReturn As String = sDefaultValue

			' Any exception, such as a missing Name, Locale or Value column or a logger failure,
			' returns the default.
			Try

				' With no table or an empty one, the default is returned without logging.
				If (Me.LocalisationTable IsNot Nothing) AndAlso (Me.LocalisationTable.Rows.Count > 0) Then
					' Single quotes are doubled for the Select filter syntax, so O'Brien becomes
					' 'O''Brien'. A Nothing name or locale matches as an empty string.
					Dim sWhere As String = String.Format(" Name = '{0}' AND Locale = '{1}' ", _
														 If(sName, String.Empty).Replace("'", "''"), _
														 If(Me.LocaleDestination, String.Empty).Replace("'", "''"))
					' When several rows share name and locale, the greatest Value string wins.
					Dim arrDataRow() As DataRow = Me.LocalisationTable.Select(sWhere, " Value DESC ")

					If (arrDataRow IsNot Nothing) AndAlso (arrDataRow.Length > 0) Then
						' A DBNull Value yields an empty string, not the default.
						Dim oRow As DataRow = arrDataRow(0)

						'' get the result
						sReturn = If(oRow.IsNull("Value"), String.Empty, oRow("Value").ToString())

						App.BaseApp.Current.GlobalLogger.AppendFormatLine("ReportClassHelper", _
																  Core.Log.enGlobalLoggerSeverity.DBGDebug, _
																  "Found translatation ({0}) for {1} = '{2}' --> '{3}'", _
																  New String() {Me.LocaleDestination, _
																  sName, sDefaultValue, sReturn})

					Else
						' Here sReturn still equals the default.
						App.BaseApp.Current.GlobalLogger.AppendFormatLine("ReportClassHelper", _
																  Core.Log.enGlobalLoggerSeverity.DBGDebug, _
																  "Not found translatation ({0}) for {1} = '{2}' <-- '{3}'", _
																  New String() {Me.LocaleDestination, _
																  sName, sDefaultValue, sReturn})
					End If
				End If

			Catch ex As Exception
				' exception on translating
				sReturn = sDefaultValue
			End Try

			Return sReturn
		End Function

		''' <summary>
		'''		Returns a translated single value or the default value
		''' </summary>
		''' <param name="sName">Name of the value</param>
		Public Overridable Function TranslateSingleValue(ByVal sName As String) As String

			Return Me.TranslateSingleValue(sName, String.Empty)
		End Function

#End Region

#Region " Protected Methods "

		''' <summary>
		'''         Method called by setting a parameter value. Specific Property
		''' </summary>
		''' <param name="sName">Name of the <see cref="ReportParameter">parameter</see></param>
		''' <param name="objValue">Value of the <see cref="ReportParameter">parameter</see></param>
		Protected Overridable Function proSetSpecificProperty(ByVal sName As String, _
														 ByVal objValue As Object) As Boolean

			' This stays True unless an exception occurs, including for Nothing or unrecognised
			' values.
			Dim bReturn As Boolean = True

			Try

				' check exist value
				If objValue IsNot Nothing Then

					' Only the matching below is lowercased. The dictionary keeps the caller's
					' case and its keys compare case-sensitively, so "LocaleDestination" and
					' "localedestination" are separate entries that both set the same property.
					sName = sName.ToLowerInvariant()

					' A DataTable is accepted under any parameter name, while the string and the
					' DataSet need their exact names.
					If TypeOf (objValue) Is DataTable Then

						Dim table As DataTable = CType(objValue, DataTable)

						' check the localisation table fields
						If table.Columns.Count >= 3 Then

							Dim iColumnFound As Integer = 0
							For Each oColumn As DataColumn In table.Columns
								Dim sColumnName As String = oColumn.ColumnName.ToLowerInvariant()
								' Column names compare case-insensitively. A table with Name,
								' Value, Locale and Comment counts 3 and is accepted, because
								' extra columns are ignored.
								If (sColumnName = "name") _
									Or (sColumnName = "value") _
									Or (sColumnName = "locale") Then

									iColumnFound += 1
								End If
							Next

							'' check if the localisation table is available here
							If iColumnFound = 3 Then
								Me.LocalisationTable = table
								bReturn = True
							End If

						End If
					ElseIf TypeOf (objValue) Is String AndAlso (sName = "localedestination") Then
						Me.LocaleDestination = CStr(objValue)
						bReturn = True
					ElseIf TypeOf (objValue) Is DataSet AndAlso (sName = "datasetsource") Then
						Me.DataSetSource = CType(objValue, DataSet)
						bReturn = True
					End If
				End If

			Catch ex As Exception
				bReturn = False
			End Try

			Return bReturn
		End Function

#End Region

#Region " Constructors / Destructors "

		Protected Sub New()
			Me.dicReportParameter = Nothing
			Me.tableLocalisationTable = Nothing
			Me.sLocaleDestination = String.Empty
			Me.dsDataSetSource = Nothing
		End Sub
#End Region

#Region " Private Vars "

		Private dicReportParameter As Dictionary(Of String, Object)
		Private tableLocalisationTable As DataTable
		Private sLocaleDestination As String
		Private dsDataSetSource As DataSet

#End Region

#End Region

	End Class

End Namespace
