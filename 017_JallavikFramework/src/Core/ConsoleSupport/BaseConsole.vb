' Turns command-line arguments into a map of command names to option lists, finds the public
' methods marked with ConsoleCommandAttribute by reflection, and runs the ones the user named, in
' ascending attribute Order. The constructor fills dicUserCommands and, when it meets a c or C
' command, calls proConsoleInit, which sets IsConsoleInit; most output and input paths check that
' flag first. ExecuteCommands reads SupportedCommandsTable, invokes each matched method with that
' command's options, and treats 255 as "nothing done": if the result is still 255 it shows Help,
' otherwise it calls WaitUser. The commands print help built from
' ConsoleCommandDescriptionAttribute, print a database backup summary, and check or remove the
' license through Nduja, returning small integer exit codes where 0 means success.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.ConsoleSupport.Attributes
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.Alfred
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Jallavik.Framework.Core.ConsoleSupport
	''' <summary>
	''' Base class that implements command-line actions 
	''' </summary>
	''' <remarks></remarks>
	Public Class BaseConsole
		''' <summary>
		''' Win32 entry points bound through Declare; proConsoleInit calls AllocConsole only when
		''' the platform is Win32NT.
		''' </summary>
		Public Declare Function AllocConsole Lib "kernel32.dll" () As Boolean
		Public Declare Function GetStdHandle Lib "kernel32.dll" (ByVal nStdHandle As IntPtr) As IntPtr
		Public Declare Function SetConsoleMode Lib "kernel32.dll" (ByVal hConsoleHandle As IntPtr, ByVal dwMode As IntPtr) As IntPtr

		''' <summary>
		''' Key is the command name as typed, without its leading - or /, with its case kept; value
		''' is the list of plain arguments that followed it. The default comparer is case-sensitive,
		''' so c and C are separate keys. Example: {"-C", "-Backup", "NAME", "x"} gives {"C": [],
		''' "Backup": ["NAME", "x"]}.
		''' </summary>
		Private dicUserCommands As Dictionary(Of String, List(Of String))
		''' <summary>
		''' Compared by exact, case-sensitive equality in proNdjReset and proNdjRedemo; proNdjRedemo
		''' also supplies it itself in one license-file case.
		''' </summary>
		Protected Const PASSWORD As String = "RESET_PASSWORD_PLACEHOLDER"

#Region " Properties "
		''' <summary>
		''' Set to False by the constructor and changed afterwards only through proConsoleInit.
		''' </summary>
		Private boIsConsoleInit As Boolean
		''' <summary>
		''' Check if the console mode is initialized
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property IsConsoleInit() As Boolean
			Get
				Return boIsConsoleInit
			End Get
			Protected Set(ByVal value As Boolean)
				boIsConsoleInit = value
			End Set
		End Property

		''' <summary>
		''' Gets the width of the console window
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable ReadOnly Property WindowWidth() As Integer
			Get
				' Before the console is opened these fixed sizes are returned; proConsoleInit
				' reads them while the flag is still False, so the window is sized to 80 by 43.
				If Not boIsConsoleInit Then
					Return 80
				End If
				Return System.Console.WindowWidth
			End Get
		End Property

		''' <summary>
		''' Gets the height of the console window
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable ReadOnly Property WindowHeight() As Integer
			Get
				If Not boIsConsoleInit Then
					Return 43
				End If
				Return System.Console.WindowHeight
			End Get
		End Property


		Private tableSupportedCommandsTable As DataTable
		''' <summary>
		''' The commands supported by this application
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable ReadOnly Property SupportedCommandsTable() As DataTable
			Get
				' Built once, on first access, and cached. If the reflection scan throws, the
				' exception is logged and the rows added so far are kept and returned on every
				' later call.
				If tableSupportedCommandsTable Is Nothing Then
					tableSupportedCommandsTable = New DataTable("SupportedCommands")
					Dim collumnCommand As DataColumn = tableSupportedCommandsTable.Columns.Add("Command", GetType(String))
					tableSupportedCommandsTable.Columns.Add("Order", GetType(Integer)).AllowDBNull = False
					tableSupportedCommandsTable.Columns.Add("Methods", GetType(List(Of Reflection.MethodInfo))).AllowDBNull = False
					' The primary key lets Rows.Find look up a command. DataTable.CaseSensitive
					' defaults to False, so attributes whose names differ only in case share one
					' row, while ExecuteCommands later matches the row's spelling case-sensitively
					' against the user's input.
					tableSupportedCommandsTable.PrimaryKey = New DataColumn() {collumnCommand}
					Try

						' GetMethods returns only public methods. Passing True to
						' GetCustomAttributes also picks up attributes declared on overridden base
						' methods. The attributes are read from the method as its declaring type
						' sees it: Mono returns an inherited, not overridden method's attributes
						' twice when it is reflected through a derived type.
						Dim methodsRetrived() As Reflection.MethodInfo = Me.GetType.GetMethods()
						For Each itemMethod As Reflection.MethodInfo In methodsRetrived
							Dim attributesRetrived As Core.ConsoleSupport.Attributes.ConsoleCommandAttribute() = _
								CType(Reflection.MethodBase.GetMethodFromHandle(itemMethod.MethodHandle).GetCustomAttributes(GetType(Core.ConsoleSupport.Attributes.ConsoleCommandAttribute), True), Core.ConsoleSupport.Attributes.ConsoleCommandAttribute())
							If attributesRetrived IsNot Nothing AndAlso attributesRetrived.Length > 0 Then
								For Each itemAttribute As Core.ConsoleSupport.Attributes.ConsoleCommandAttribute In attributesRetrived
									' The first attribute seen for a command creates its row.
									' GetMethods returns methods in no guaranteed order, so when
									' several methods share a command, which one is first depends
									' on reflection order.
									Dim rowCommand As DataRow = tableSupportedCommandsTable.Rows.Find(itemAttribute.Command)
									If rowCommand Is Nothing Then
										rowCommand = tableSupportedCommandsTable.NewRow()
										rowCommand("Command") = itemAttribute.Command
										rowCommand("Order") = itemAttribute.Order
										rowCommand("Methods") = New List(Of Reflection.MethodInfo) From {itemMethod}
										tableSupportedCommandsTable.Rows.Add(rowCommand)
									Else
										' With Override set, this method replaces every method
										' gathered so far, along with their Order; otherwise it is
										' appended and runs after them.
										If itemAttribute.Override Then
											rowCommand("Order") = itemAttribute.Order
											rowCommand("Methods") = New List(Of Reflection.MethodInfo) From {itemMethod}
										Else
											CType(rowCommand("Methods"), List(Of Reflection.MethodInfo)).Add(itemMethod)
										End If
									End If
								Next
							End If
						Next
					Catch ex As Exception
						BaseApp.Current.GlobalLogger.Append(ex)
					End Try
				End If
				Return tableSupportedCommandsTable
			End Get
		End Property

		''' <summary>
		''' Created and initialised on first use through the Nduja property; the constructor sets it
		''' to Nothing.
		''' </summary>
		Private cNduja As absNduja
		''' <summary>
		''' Gets the Nduja for this application
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Protected Overridable ReadOnly Property Nduja() As absNduja
			Get
				' Init is called once, right after creation, before the instance is handed out.
				If cNduja Is Nothing Then
					cNduja = New clNduja()
					cNduja.Init()
				End If
				Return cNduja
			End Get
		End Property

#End Region

#Region " Methods "
		''' <summary>
		''' Init console
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Function Init() As Boolean
			Return True
		End Function

		''' <summary>
		''' Returns the process exit code: 0 when every invoked method succeeded or returned 0, 1 to
		''' 254 for the first failing method, 2 when an exception escapes, or 255 when nothing ran.
		''' </summary>
		Public Overridable Function ExecuteCommands() As Integer
			Dim errResult As Integer = 255
			Try
				' An empty filter selects every row; sorting on Order ascending makes LogTo,
				' declared with Integer.MinValue, come before commands that keep the attribute's
				' default order.
				Dim rowsCommands() As DataRow = Me.SupportedCommandsTable.Select(String.Empty, " Order ASC ")
				If rowsCommands IsNot Nothing AndAlso rowsCommands.Length > 0 Then
					Dim dicCommandsToExecute As Dictionary(Of String, DataRow) = Nothing
					For Each itemCommand In rowsCommands
						Dim sKey As String = itemCommand.Item("Command").ToString()
						' Case-sensitive lookup: a command registered as Backup runs only for
						' -Backup, not for -backup.
						If Me.dicUserCommands.ContainsKey(sKey) Then
							If dicCommandsToExecute IsNot Nothing Then
								dicCommandsToExecute.Add(sKey, itemCommand)
							Else
								dicCommandsToExecute = New Dictionary(Of String, DataRow) From {{sKey, itemCommand}}
							End If
						End If
					Next
					If dicCommandsToExecute IsNot Nothing AndAlso dicCommandsToExecute.Count > 0 Then
						For Each sKey As String In dicCommandsToExecute.Keys
							Dim lisOptions As List(Of String) = Me.dicUserCommands(sKey)
							Dim lisMethods As List(Of Reflection.MethodInfo) = CType(dicCommandsToExecute.Item(sKey).Item("Methods"), List(Of Reflection.MethodInfo))
							For Each itemMethod In lisMethods
								' Every command method must take a single List(Of String) and
								' return an Integer; any other signature makes Invoke or the cast
								' throw, which the Catch turns into exit code 2.
								Dim errExecute As Integer = CType(itemMethod.Invoke(Me, {lisOptions}), Integer)
								' A method that returns 255 leaves the previous result unchanged.
								' Example: results 0 then 255 leave 0, while 255 then 0 give 0.
								errResult = If(errExecute = 255, errResult, errExecute)
								' A code from 1 to 254 stops the remaining methods of this command
								' and, at the check below, every remaining command. 0 lets
								' execution go on. Example: Ndj CHECK returning 128 ends the run
								' with exit code 128.
								If (errResult > 0 And errResult < 255) Then
									Exit For
								End If
							Next
							If (errResult > 0 And errResult < 255) Then
								Exit For
							End If
						Next
					End If
				End If
			Catch exc As Exception
				' Any exception during lookup or invocation is reported as exit code 2 and logged.
				errResult = 2
				BaseApp.Current.GlobalLogger.Append(exc)
			Finally
				' Help calls WaitUser itself, so WaitUser runs exactly once on either branch.
				If errResult = 255 Then
					Me.Help(Nothing)
				Else
					Me.WaitUser(Nothing)
				End If
			End Try
			Return errResult
		End Function

		''' <summary>
		''' Reads a password when the password char is *
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Function ReadPassword() As String
			Return Me.ReadPassword("*"c)
		End Function

		''' <summary>
		''' Reads a password char by char
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Function ReadPassword(ByVal charMask As Char) As String
			Dim sBuf As StringBuilder = Nothing ' Final password
			Dim cPrompt As ConsoleKey
			Dim cki As ConsoleKeyInfo
			Try
				' Keys are read only when the console is open and the uppercase C command was
				' given; otherwise the method returns String.Empty at once without reading input.
				If Me.IsConsoleInit AndAlso Me.dicUserCommands.ContainsKey("C") Then
					Do ' Read until user hits ENTER
						cki = System.Console.ReadKey(True) ' Read key without displaying
						cPrompt = cki.Key
						' Backspace on an empty buffer fails this test; since its KeyChar is a
						' control character, it falls through to the beep branch.
						If cPrompt = ConsoleKey.Backspace AndAlso sBuf IsNot Nothing AndAlso sBuf.Length > 0 Then
							' Handle backspace
							sBuf.Remove(sBuf.Length - 1, 1)
							' Erases the last echoed character on screen: step back one column,
							' overwrite it with a space, then step back again.
							System.Console.SetCursorPosition(System.Console.CursorLeft - 1, System.Console.CursorTop)
							System.Console.Write(" ")
							System.Console.SetCursorPosition(System.Console.CursorLeft - 1, System.Console.CursorTop)
						ElseIf Not Char.IsControl(cki.KeyChar) Then
							' Chr(0) as the mask means echo the typed character itself.
							If charMask = Chr(0) Then ' No password char
								System.Console.Write(cki.KeyChar)
							Else
								System.Console.Write(charMask) ' Write the mask
							End If
							If sBuf Is Nothing Then
								' The buffer is created at the first printable key, so a password
								' of only Enter returns String.Empty.
								sBuf = New StringBuilder(32)
							End If
							sBuf.Append(cki.KeyChar)
						Else
							' Beep on every other control key except Enter
							If cPrompt <> ConsoleKey.Enter Then
								' Enter ends the loop and is never added to the buffer because it
								' is a control character.
								System.Console.Beep()
							End If
						End If
					Loop While cPrompt <> ConsoleKey.Enter
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			If sBuf IsNot Nothing Then
				Return sBuf.ToString()
			Else
				Return String.Empty
			End If
		End Function

		''' <summary>
		''' Write a message on console window by changing the colors of the characters 
		''' between specific delimiters. Delimiter start and end by << and >>. 
		''' To set a foreground color use = and the color name. To set a background color use @ and the color name. 
		'''  
		''' i.e. It show a text on yellow with blue background: 
		''' WriteFormat("<<@blue>><<=yellow>>Hello world!<</>><</>>")
		''' </summary>
		''' <param name="sText"></param>
		''' <remarks></remarks>
		Public Overridable Sub WriteFormat(ByVal sText As String)
			Try
				' Splitting on both delimiters, with empty entries removed, leaves tags and text
				' as separate items. Example: "<<=yellow>>Hi<</>>" gives "=yellow", "Hi", "/". A
				' plain-text item that starts with / resets the colours; one that starts with = or
				' @ but names no colour is printed as text.
				Dim bufChars() As String = sText.Split(New String() {"<<", ">>"}, StringSplitOptions.RemoveEmptyEntries)
				If bufChars IsNot Nothing AndAlso bufChars.Length > 0 Then
					' These variables also receive the TryParse results, so they hold the last
					' parsed colour, not the starting one.
					Dim consoleDefaultForeColor As ConsoleColor = System.Console.ForegroundColor
					Dim consoleDefaultBackColor As ConsoleColor = System.Console.BackgroundColor
					For Each sText2 As String In bufChars
						' Any item beginning with / calls ResetColor, which restores the console's
						' default colours rather than the colour that was active before the tag.
						If sText2.StartsWith("/") Then
							'Set the default color
							System.Console.ResetColor()
						ElseIf sText2.StartsWith("=") AndAlso [Enum].TryParse(Of ConsoleColor)(sText2.Substring(1), True, consoleDefaultForeColor) Then
							System.Console.ForegroundColor = consoleDefaultForeColor
						ElseIf sText2.StartsWith("@") AndAlso [Enum].TryParse(Of ConsoleColor)(sText2.Substring(1), True, consoleDefaultBackColor) Then
							System.Console.BackgroundColor = consoleDefaultBackColor
						Else
							Console.Write(sText2)
						End If
					Next
				End If
			Catch ex As Exception
				' On any failure the whole raw text is written, markers included; on a null text
				' Split throws first and this writes nothing.
				Console.Write(sText)
			End Try
		End Sub

		''' <summary>
		''' Writes a severity label right-aligned in 16 columns in the severity's colours, then the
		''' message in the label's background colour as foreground. With None there is no label, and
		''' every message line is printed black on white between a leading and a trailing space.
		''' </summary>
		Public Sub WriteError(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMultiLineMessage As String)
			Try
				System.Console.ResetColor()
				Dim sLabel As String = String.Empty
				Dim defaultLabelWidth As Integer = 16
				Dim consoleDefaultForeColor As ConsoleColor = System.Console.ForegroundColor
				Dim consoleDefaultBackColor As ConsoleColor = System.Console.BackgroundColor
				Select Case bySeverity
					Case enGlobalLoggerSeverity.DBGDebug
						sLabel = "Debug "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.DarkGray
					Case enGlobalLoggerSeverity.DBGInfo
						sLabel = "Dbg Info "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.DarkGreen
					Case enGlobalLoggerSeverity.DBGWarning
						sLabel = "Dbg Warning "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.DarkYellow
					Case enGlobalLoggerSeverity.DBGCritical
						sLabel = "Dbg Error "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.DarkRed
					Case enGlobalLoggerSeverity.DBGFatal
						sLabel = "Dbg Fatal "
						consoleDefaultForeColor = ConsoleColor.DarkYellow
						consoleDefaultBackColor = ConsoleColor.DarkBlue
					' Width 0 both suppresses padding and selects the unpadded branch below;
					' because sLabel stays empty, the black-on-white colours set next stay active
					' for the message lines.
					Case enGlobalLoggerSeverity.None
						defaultLabelWidth = 0
						consoleDefaultForeColor = ConsoleColor.Black
						consoleDefaultBackColor = ConsoleColor.White
					Case enGlobalLoggerSeverity.Info
						sLabel = "Info "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.Green
					Case enGlobalLoggerSeverity.Question
						sLabel = "Question "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.Cyan
					Case enGlobalLoggerSeverity.Warning
						sLabel = "Warning "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.Yellow
					Case enGlobalLoggerSeverity.Critical
						sLabel = "Error "
						consoleDefaultForeColor = ConsoleColor.White
						consoleDefaultBackColor = ConsoleColor.Red
					Case enGlobalLoggerSeverity.Fatal
						sLabel = "Fatal "
						consoleDefaultForeColor = ConsoleColor.Yellow
						consoleDefaultBackColor = ConsoleColor.Blue
				End Select
				System.Console.WriteLine()
				System.Console.ForegroundColor = consoleDefaultForeColor
				System.Console.BackgroundColor = consoleDefaultBackColor
				If Not String.IsNullOrEmpty(sLabel) Then
					' PadLeft right-aligns the label. Example: "Info " (5 characters) gets 11
					' leading spaces.
					System.Console.Write(sLabel.PadLeft(defaultLabelWidth))
					System.Console.ResetColor()
					' After the reset, the message text takes the label's background colour as its
					' foreground colour, on the console's default background.
					System.Console.ForegroundColor = consoleDefaultBackColor
					sLabel = String.Empty
				End If

				Using consoleStringReader As New IO.StringReader(sMultiLineMessage)
					Dim sText2 As String = Nothing
					Do
						sText2 = consoleStringReader.ReadLine()
						If sText2 IsNot Nothing Then
							If defaultLabelWidth > 0 Then
								' Each line is padded to the width left after the label. Example:
								' an 80-column window gives 64 characters.
								System.Console.Write((" " & sText2).PadRight(Me.WindowWidth - defaultLabelWidth))
								System.Console.WriteLine()
							Else
								System.Console.Write(" ")
								System.Console.Write(sText2)
								System.Console.WriteLine(" ")
							End If
						End If
					Loop While sText2 IsNot Nothing
				End Using
				System.Console.ResetColor()
				System.Console.WriteLine()
			Catch notSupportedExc As Exception
				System.Console.WriteLine(sMultiLineMessage)
			End Try
		End Sub

#End Region

#Region " Console commands "
		''' <summary>
		''' Show the commands supported by this application
		''' </summary>
		''' <param name="lisOptions"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		<ConsoleCommandDescription("c", "§Description:§starts in console mode and shows this help (must be the first parameter!).")> _
		<ConsoleCommandDescription("C", "§Description:§same as <<=Cyan>>-c<</>> but wait the user input.")> _
		Public Overridable Function Help(ByVal lisOptions As List(Of String)) As Integer
			' Always returns 255, so calling Help never changes an exit code.
			Dim errResult As Integer = 255
			Try
				' Without an open console nothing is printed, but WaitUser is still called from
				' the Finally block.
				If Me.IsConsoleInit Then
					Console.WriteLine("Supported command-line parameters:")
					Try
						Dim methodsRetrived() As Reflection.MethodInfo = Me.GetType.GetMethods()
						For Each itemMethod As Reflection.MethodInfo In methodsRetrived
							' Read as in SupportedCommandsTable, so that each entry stands once.
							Dim attributesRetrived As ConsoleCommandDescriptionAttribute() = _
								CType(Reflection.MethodBase.GetMethodFromHandle(itemMethod.MethodHandle).GetCustomAttributes(GetType(ConsoleCommandDescriptionAttribute), True), ConsoleCommandDescriptionAttribute())
							If attributesRetrived IsNot Nothing AndAlso attributesRetrived.Length > 0 Then
								' The first 16 columns hold the right-aligned title ({0,15} plus a
								' space), so an 80-column window leaves 64 for the description.
								Dim lngMaxWidth As Integer = WindowWidth - 16
								Dim sFormat As String = "{0,15} "
								For Each itemAttribute As ConsoleCommandDescriptionAttribute In attributesRetrived
									' Only attributes with an empty Localisation are listed.
									If String.IsNullOrEmpty(itemAttribute.Localisation) Then
										Console.WriteLine()
										Console.ForegroundColor = ConsoleColor.Cyan
										Console.WriteLine(String.Format(sFormat, "-" & itemAttribute.Command))
										Console.ResetColor()
										Using consoleStringReader As New IO.StringReader(itemAttribute.Description)
											Dim sText2 As String = Nothing
											Do
												sText2 = consoleStringReader.ReadLine()
												If sText2 IsNot Nothing Then
													Using consoleStringReader2 As New IO.StringReader(sText2)
														Dim boReadingTitle As Boolean = False
														Dim iCh As Integer = 0
														Dim sNextTitleTextPart As String = String.Empty
														Dim sNextDescTextPart As String = String.Empty
														Dim lngDescCount As Integer = 0
														Do
															iCh = consoleStringReader2.Read()
															' Characters below 32, such as tabs, are dropped;
															' Read returns -1 at the end of the line, which
															' triggers the final flush below.
															If iCh >= 32 Then
																Dim cCh As Char = Convert.ToChar(iCh)
																' Each § toggles title mode, so text between a pair
																' of § goes to the left column. Example:
																' "§Syntax:§-LogTo 0" gives title "Syntax:" and
																' description "-LogTo 0".
																If cCh = "§" Then
																	boReadingTitle = Not boReadingTitle
																Else
																	If boReadingTitle Then
																		sNextTitleTextPart &= cCh
																	Else
																		sNextDescTextPart &= cCh
																		lngDescCount += 1
																	End If
																End If
															End If
															' A chunk is printed when the description reaches
															' one character short of the available width, or at
															' the end of the line. Colour markers are counted
															' too, and the title is printed only with the first
															' chunk because it is cleared afterwards.
															If lngDescCount = (lngMaxWidth - 1) Or iCh < 0 Then
																Console.ForegroundColor = ConsoleColor.DarkYellow
																Console.Write(String.Format(sFormat, sNextTitleTextPart))
																Console.ResetColor()
																Me.WriteFormat(sNextDescTextPart)
																Console.WriteLine()
																sNextTitleTextPart = String.Empty
																sNextDescTextPart = String.Empty
																lngDescCount = 0
															End If
														Loop While iCh >= 0
													End Using
												End If
											Loop While sText2 IsNot Nothing
										End Using
									End If
								Next
							End If
						Next
					Catch exc As Exception
						BaseApp.Current.GlobalLogger.Append(exc)
					End Try
				End If
			Catch exc As Exception
				BaseApp.Current.GlobalLogger.Append(exc)
			Finally
				' Runs whether or not printing succeeded, so a C run always pauses after the help.
				Me.WaitUser(lisOptions)
			End Try
			Return errResult
		End Function

		''' <summary>
		''' Waits for a key press when the console was started with the C parameter
		''' </summary>
		''' <param name="lisOptions"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Function WaitUser(ByVal lisOptions As List(Of String)) As Integer
			Dim errResult As Integer = 255
			Try
				If Me.IsConsoleInit Then
					' Only the uppercase key is checked: -C waits for a key, -c does not.
					If Me.dicUserCommands.ContainsKey("C") Then
						Me.WriteError(enGlobalLoggerSeverity.None, "Press any key to finish")
						Console.ReadKey(True)
					End If
				End If
			Catch exc As Exception
				BaseApp.Current.GlobalLogger.Append(exc)
			End Try
			Return errResult
		End Function

#End Region

#Region " Standard Console commands "
		''' <summary>
		''' Saves the log on file or database
		''' </summary>
		''' <param name="lisOptions"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		<ConsoleCommandDescription("LogTo", "§Description:§saves the log to file or database with specified severity or more." & vbCrLf &
			 "§Syntax:§<<=Cyan>>-LogTo<</>> [{0|1|2|3|4|5|6|7|8|9|10}] [{DB|FILE[ ""path\filename.ext""]}] " & vbCrLf &
			 "§Examples:§<<=Cyan>>-LogTo<</>> 0 FILE" & vbCrLf &
			 "<<=Cyan>>-LogTo<</>> 0 FILE ""C:\TEMP\LOG.TXT""" & vbCrLf &
			 "<<=Cyan>>-LogTo<</>> 5 DB")> _
		<ConsoleCommand("LogTo", Integer.MinValue)> _
		Public Overridable Function LogTo(ByVal lisOptions As List(Of String)) As Integer
			Dim errResult As Integer = 255
			Return errResult
		End Function

		''' <summary>
		''' Saves the backup of the database
		''' </summary>
		''' <param name="lisOptions"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		<ConsoleCommandDescription("Backup", "§Description:§saves the backup of the SQL Server database on the specified server path with the given options. It requires the -c or -C parameter." & vbCrLf &
		 "§Syntax:§<<=Cyan>>-Backup<</>> [{APPEND|OVERRIDE}] [DEVICE[ ""path\filename.ext""]] [PROFILE ""Profile key""] [NAME ""Backup name""] [DESCRIPTION ""Backup description""] " & vbCrLf &
		 "§Examples:§<<=Cyan>>-Backup<</>> Saves the backup on the default path, overriding any existing set." & vbCrLf &
		 "<<=Cyan>>-Backup<</>> DEVICE ""C:\TEMP\BACKUP.BAK"" Saves the backup on the specified path, overriding any existing set. " & vbCrLf &
		 "<<=Cyan>>-Backup<</>> APPEND Saves the backup on the default path, appending to existing set. " & vbCrLf &
		 "<<=Cyan>>-Backup<</>> NAME ""My backup"" Saves the backup on the default path, with the specified set name, overriding any existing set. ")> _
		<ConsoleCommand("Backup")> _
		Public Overridable Function Backup(ByVal lisOptions As List(Of String)) As Integer
			Dim errResult As Integer = 255
			Try
				If Me.IsConsoleInit Then
					Dim sConnectionKey As String = String.Empty
					Dim sSet_Name As String = String.Empty
					Dim sSet_Description As String = String.Empty
					Dim sSet_Device As String = String.Empty
					Dim boOverride As Boolean = True
					' Each keyword sets a prefix that the next plain token fills, with its double
					' quotes removed. Example: {"NAME", "Nightly", "APPEND"} gives name Nightly
					' and override False. A value with no keyword before it is ignored, and a
					' repeated keyword keeps its last value.
					If lisOptions IsNot Nothing AndAlso lisOptions.Count > 0 Then
						Dim lastPrefix As String = String.Empty
						For Each sOption As String In lisOptions
							Select Case sOption.ToUpperInvariant()
								Case "NAME", "DESCRIPTION", "DEVICE", "PROFILE"
									lastPrefix = sOption.ToUpperInvariant()
									Continue For
								Case "APPEND"
									boOverride = False
									lastPrefix = String.Empty
									Continue For
								Case "OVERRIDE"
									boOverride = True
									lastPrefix = String.Empty
									Continue For
								Case Else
									Select Case lastPrefix
										Case "NAME"
											sSet_Name = sOption.Replace("""", String.Empty)
										Case "DESCRIPTION"
											sSet_Description = sOption.Replace("""", String.Empty)
										Case "DEVICE"
											sSet_Device = sOption.Replace("""", String.Empty)
										Case "PROFILE"
											sConnectionKey = sOption.Replace("""", String.Empty)
									End Select
									lastPrefix = String.Empty
							End Select
						Next
					End If
					' Without an open console this call is skipped and 255 is returned.
					errResult = Me.proBackupDatabaseSQL(sConnectionKey, sSet_Name, sSet_Description, sSet_Device, boOverride)
				End If
			Catch exc As Exception
				BaseApp.Current.GlobalLogger.Append(exc)
			End Try

			Return errResult
		End Function

		<ConsoleCommandDescription("Ndj", "§Description:§according to the specified parameter, the software will download again " & _
			"the license key, will check its status or will reset the activation/demo. It requires the -c or -C parameter." & vbCrLf &
			"§Syntax:§-C -Ndj <{RELOAD|CHECK|RESET|REDEMO}> " & vbCrLf &
			"§Examples:§-C -Ndj RELOAD" & vbCrLf &
			"-C -Ndj CHECK" & vbCrLf &
			"-C -Ndj RESET")> _
		<ConsoleCommand("Ndj")> _
		Public Overridable Function Ndj(ByVal lisOptions As List(Of String)) As Integer
			Dim errResult As Integer = 255
			Try
				If Me.IsConsoleInit Then
					If lisOptions IsNot Nothing AndAlso lisOptions.Count > 0 Then
						' RELOAD selects no action and returns 255, like an unknown option.
						If lisOptions.Item(0).ToUpperInvariant() = "RELOAD" Then
						ElseIf lisOptions.Item(0).ToUpperInvariant() = "CHECK" Then
							If lisOptions.Count = 1 Then
								errResult = Me.proNdjCheck()
							Else
								' The second option is converted to Long and passed on as a Unix
								' timestamp; text that is not a number throws
								' InvalidCastException, which the Catch turns into exit code 2.
								errResult = Me.proNdjCheck(CType(lisOptions.Item(1), Long))
							End If
						ElseIf lisOptions.Item(0).ToUpperInvariant() = "RESET" Then
							If lisOptions.Count = 1 Then
								errResult = Me.proNdjReset()
							Else
								errResult = Me.proNdjReset(lisOptions.Item(1))
							End If
						ElseIf lisOptions.Item(0).ToUpperInvariant() = "REDEMO" Then
							If lisOptions.Count = 1 Then
								errResult = Me.proNdjRedemo()
							Else
								errResult = Me.proNdjRedemo(lisOptions.Item(1))
							End If
						End If
					End If
				End If
			Catch exc As Exception
				errResult = 2
				BaseApp.Current.GlobalLogger.Append(exc)
			End Try
			Return errResult
		End Function

#End Region

#Region " Process Methods "
		Protected Overridable Function proConsoleInit() As Boolean
			Try
				' Runs only once: a repeated -C leaves the open console as it is.
				If Not Me.IsConsoleInit Then
					' Outside Windows there is no kernel32 (AllocConsole) and no console window to
					' size: the program's terminal is its console.
					Dim boWindows As Boolean = (Environment.OSVersion.Platform = PlatformID.Win32NT)
					If boWindows Then AllocConsole()
					Console.Title = BaseApp.Current.WindowsTitle
					' IsConsoleInit is still False here, so WindowWidth and WindowHeight return 80
					' and 43.
					If boWindows Then Console.SetWindowSize(Me.WindowWidth, Me.WindowHeight)
					Me.IsConsoleInit = True
				End If
			Catch ex As Exception
				' On any failure the flag is reset, so every later console path stays silent.
				Me.IsConsoleInit = False
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return Me.IsConsoleInit
		End Function

		Protected Overridable Function proNdjReload() As Integer
			' &HFF is 255, the "nothing done" code.
			Return &HFF
		End Function

		Protected Overridable Function proNdjCheck() As Integer
			' 0 means "no build date", which selects the plain activation check.
			Return Me.proNdjCheck(0L)
		End Function

		Protected Overridable Function proNdjCheck(ByVal lngProductBuildDateToCheck As Long) As Integer
			Dim errResult As Integer = 255
			Dim enNdjStatus As enNdujaKeyStatus = enNdujaKeyStatus.Unknown
			If lngProductBuildDateToCheck <= 0 Then
				enNdjStatus = Me.Nduja.ActivationCheck()
				' Status values below 128 give exit code 0; the others give 128 here and 129 in
				' the dated check, so the caller can tell which form of the check failed.
				errResult = If(CType(enNdjStatus, Byte) < 128, 0, 128)
			Else
				Dim dtwProductBuildDate As DateTime = TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lngProductBuildDateToCheck)
				enNdjStatus = Me.Nduja.ActivationCheck(dtwProductBuildDate)
				errResult = If(CType(enNdjStatus, Byte) < 128, 0, 129)
			End If
			' The status name is printed whatever the result.
			Console.WriteLine(enNdjStatus.ToString())
			Return errResult
		End Function

		Protected Overridable Function proNdjReset() As Integer
			' ReadPassword returns String.Empty unless the console is open with the C command, so
			' without -C the typed value is never read.
			Console.Write("Type the password to continue: ")
			Dim sPassword As String = Me.ReadPassword()
			Console.WriteLine()
			Return Me.proNdjReset(sPassword)
		End Function

		''' <summary>
		''' Exit codes: 0 when the license files are deleted, 64 when deleting them fails, 7 when
		''' the password does not match.
		''' </summary>
		Protected Overridable Function proNdjReset(ByVal sPassword As String) As Integer
			Dim errResult As Integer = 255
			If sPassword = PASSWORD Then
				If Me.Nduja.DeleteFiles() Then
					errResult = 0
					Me.WriteError(enGlobalLoggerSeverity.Info, "The license has been removed successfully.")
				Else
					errResult = 64
					Me.WriteError(enGlobalLoggerSeverity.Critical, "An unexpected error occurred when trying to remove the license.")
				End If
			Else
				errResult = 7
				Me.WriteError(enGlobalLoggerSeverity.Critical, "Authorization Denied")
			End If
			Return errResult
		End Function

		Protected Overridable Function proNdjRedemo() As Integer
			Dim sPassword As String = String.Empty
			' Checks the path with its \Nduja\<NdujaVersion>\ segment replaced by \Nduja\1.0\. If
			' that file exists and the current one does not, no prompt is shown. When the version
			' segment is absent, Replace changes nothing, both checks hit the same file, and the
			' password is asked for.
			If File.Exists(Me.Nduja.LicenseFileName.Replace("\Nduja\" & Me.Nduja.NdujaVersion & "\", "\Nduja\1.0\")) AndAlso Not File.Exists(Me.Nduja.LicenseFileName) Then
				sPassword = PASSWORD
			Else
				Console.Write("Type the password to continue: ")
				sPassword = Me.ReadPassword()
				Console.WriteLine()
			End If
			Return Me.proNdjRedemo(sPassword)
		End Function

		''' <summary>
		''' With a matching password, files are removed through proNdjReset only when a current
		''' license file exists; otherwise it returns 0 without printing anything.
		''' </summary>
		Protected Overridable Function proNdjRedemo(ByVal sPassword As String) As Integer
			Dim errResult As Integer = 255
			If sPassword = PASSWORD Then
				If File.Exists(Me.Nduja.LicenseFileName) Then
					errResult = Me.proNdjReset(sPassword)
				Else
					errResult = 0
				End If
			Else
				errResult = 7
				Me.WriteError(enGlobalLoggerSeverity.Critical, "Authorization Denied")
			End If

			Return errResult
		End Function


		''' <summary>
		''' The set name and description are ByRef, so the defaults filled in here are written back
		''' to the caller's variables.
		''' </summary>
		Protected Overridable Function proBackupDatabaseSQL(ByVal sConnectionKey As String, _
			ByRef sSetName As String, ByRef sSetDescription As String, ByVal sSetDevice As String, ByVal boOverrideSet As Boolean) As Integer
			Dim errResult As Integer = 255
			' The app-wide ConnectionKey is set before the manager is fetched, and it stays set
			' after this call returns.
			BaseApp.Current.ConnectionKey = sConnectionKey
			Dim mngConnection As clConnectionManager = BaseApp.Current.ConnectionMan(sConnectionKey)
			' A profile that cannot be loaded from the registry returns 3.
			If mngConnection.LoadFromRegistry() Then
				Dim enDBMS As enDBMSTypes = mngConnection.DatabaseType
				' Only enDBMSTypes values from SQLClient to SQLServer2999 inclusive are
				' accepted. Anything else returns 3.
				If enDBMS >= enDBMSTypes.SQLClient AndAlso enDBMS <= enDBMSTypes.SQLServer2999 Then
					Dim sConnString As String = mngConnection.MyConnection.ConnectionString
					' Local time; it stamps both the default name and the default description.
					' Example name: "Backup " followed by the current date and time.
					Dim dwtStartBkup As DateTime = Now
					Const Console_Label_Format As String = "{0,15} "
					If String.IsNullOrEmpty(sSetName) Then
						sSetName = String.Format("Backup {0}", dwtStartBkup.ToString())
					End If
					If String.IsNullOrEmpty(sSetDescription) Then
						sSetDescription = String.Format("Command-line backup saved on date {0}", dwtStartBkup.ToString())
					End If
					Console.WriteLine("Preparing to backup the database with the following settings.")
					Console.WriteLine()
					If Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey) Then
						Console.ForegroundColor = ConsoleColor.DarkYellow
						Console.Write(String.Format(Console_Label_Format, "Profile:"))
						Console.ResetColor()
						Console.WriteLine(BaseApp.Current.ConnectionKey)
					End If
					Console.ForegroundColor = ConsoleColor.DarkYellow
					Console.Write(String.Format(Console_Label_Format, "Connection:"))
					Console.ResetColor()
					Console.WriteLine(sConnString)
					Console.ForegroundColor = ConsoleColor.DarkYellow
					Console.Write(String.Format(Console_Label_Format, "Name:"))
					Console.ResetColor()
					Console.WriteLine(sSetName)
					Console.ForegroundColor = ConsoleColor.DarkYellow
					Console.Write(String.Format(Console_Label_Format, "Description:"))
					Console.ResetColor()
					Console.WriteLine(sSetDescription)
					Console.ForegroundColor = ConsoleColor.DarkYellow
					Console.Write(String.Format(Console_Label_Format, "Device:"))
					Console.ResetColor()
					If Not String.IsNullOrEmpty(sSetDevice) Then
						Console.WriteLine(sSetDevice)
					Else
						Console.WriteLine("Default path")
					End If
					Console.ForegroundColor = ConsoleColor.DarkYellow
					Console.Write(String.Format(Console_Label_Format, "Existing set:"))
					If boOverrideSet Then
						Console.ForegroundColor = ConsoleColor.Red
						Console.WriteLine("OVERRIDE")
					Else
						Console.ForegroundColor = ConsoleColor.Green
						Console.WriteLine("APPEND")
					End If
					Console.ResetColor()

					' Returns 0 once the settings summary has been printed.
					errResult = 0

				Else
					errResult = 3
					Me.WriteError(enGlobalLoggerSeverity.Critical, String.Format("Database connection error.{0}The database type {1} is not supported.", Environment.NewLine, enDBMS.ToString()))
				End If
			Else
				errResult = 3
				If String.IsNullOrEmpty(sConnectionKey) Then
					' Shows "<empty>" in the message instead of a blank profile name.
					sConnectionKey = "<empty>"
				End If
				Me.WriteError(enGlobalLoggerSeverity.Critical, String.Format("Database connection error.{0}The connection string for profile '{1}' is missing or not valid.", Environment.NewLine, sConnectionKey))
			End If
			Return errResult
		End Function

#End Region

		''' <summary>
		''' Parsing happens here, so the console may already be open before Init or ExecuteCommands
		''' runs.
		''' </summary>
		Public Sub New(ByVal args() As String)
			' A null or empty argument array throws, so at least one argument is required.
			If args Is Nothing OrElse args.Length = 0 Then
				Throw New ArgumentNullException("args()")
			Else
				Me.dicUserCommands = New Dictionary(Of String, List(Of String))(args.Length)
				Me.boIsConsoleInit = False
				Me.cNduja = Nothing
				Dim sCurCommand As String = String.Empty
				For Each sParam As String In args
					Dim sParamTrim As String = sParam.Trim()
					Dim boIsCommandName As Boolean = False
					If Not String.IsNullOrEmpty(sParamTrim) Then
						' A token starting with - or /, or any token before the first command,
						' becomes a command name. Example: {"Backup", "NAME", "x"} makes Backup a
						' command with options NAME and x.
						If sParamTrim.StartsWith("-") Or sParamTrim.StartsWith("/") Or String.IsNullOrEmpty(sCurCommand) Then ' Find the command name
							If sParamTrim.StartsWith("-") Or sParamTrim.StartsWith("/") Then
								sCurCommand = sParamTrim.Substring(1).Trim()
								' A bare - or / is skipped but clears the current command, so the
								' next plain token becomes a command name. Example: {"-C", "-",
								' "foo"} gives commands C and foo.
								If String.IsNullOrEmpty(sCurCommand) Then
									Continue For
								End If
							Else
								sCurCommand = sParamTrim
							End If
							boIsCommandName = True
						End If

						If boIsCommandName Then
							' Create The Command
							If Not Me.dicUserCommands.ContainsKey(sCurCommand) Then
								Me.dicUserCommands.Add(sCurCommand, New List(Of String))
							End If
							' Check for C parameter
							If sCurCommand.ToUpperInvariant() = "C" Then
								Me.proConsoleInit()
							End If
						Else
							Dim lisOptions As List(Of String) = Nothing
							' The lookup succeeds here because the current command was added when
							' its name was read.
							If Me.dicUserCommands.TryGetValue(sCurCommand, lisOptions) AndAlso lisOptions IsNot Nothing Then
								lisOptions.Add(sParamTrim)
							End If
						End If
					End If
				Next
			End If
		End Sub
	End Class
End Namespace
