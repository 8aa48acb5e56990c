' Maps a data row to the index of its 16x16 icon and supplies the resource file the base icon
' manager loads its images from. GetIconIndexFromLibraryForRow builds a text key from the row's
' table name and its Stato, Tipo and other columns. For document and AR-field rows it hands that
' work to the private key builders. It then looks the key up in the current manager's 16x16 image
' library. The key strings must match the image keys stored in that library exactly, so any
' renamed image or key breaks the lookup silently.
Option Explicit On
Option Infer Off

Imports System.Data
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Imports System.Resources

Public Class clIconManager
	Inherits Jallavik.Framework.UI.Icons.absIconManager

	Public Const REQ_VR_BASE As Integer = 254
	Public Const PER_VR_BASE As Integer = 357
	Private Const FTMASK As String = "FT{0}{1}{2}"

#Region " Properties "
	Public Overrides ReadOnly Property RessFile() As String
		Get
			Return "Jallavik.Macchine.Icons.Icons"
		End Get
	End Property

	Public Overrides ReadOnly Property LastSplashScreenIndex() As Integer
		Get
			Return 1
		End Get
	End Property

#End Region

#Region " Methods "

	''' <summary>
	''' Builds the resource manager from the given base name, resolved against this assembly rather
	''' than the caller's.
	''' </summary>
	Protected Overrides Function GetManager(ByVal sRessFile As String) As System.Resources.ResourceManager
		Return New ResourceManager(sRessFile, Reflection.Assembly.GetExecutingAssembly())
	End Function


	''' <summary>
	''' Returns Integer.MinValue when no key is built (unknown table) or the library lacks the key,
	''' and -1 when reading the row throws. A missing column, a null GUID on a norma row or a bad
	''' cast all end up in the Catch block.
	''' </summary>
	Public Overrides Function GetIconIndexFromLibraryForRow(ByVal row As System.Data.DataRow, ByVal state As System.Data.DataRowState) As Integer
		Dim iResult As Integer = Integer.MinValue
		Try
			' Lower-casing the table name makes the Select Case match regardless of how the table
			' name is cased.
			Dim sTable As String = row.Table.TableName.ToLowerInvariant
			Dim sKey As String = String.Empty
			' Aggiunta di questa riga: se si cerca l' icona per una riga appena inserita e con nuova chiave, l'icona calcolata è sbagliata.
			' Novità della riga aggiunta: se lo stato è creazione e la riga non è stata modificata
			' allora lo stato è bianco, sennò è falso
			Dim sState As String = "ZZZ"

			' Tables without a Stato column, or rows whose Stato is null, fall back to "ZZZ". For
			' example, a progetto row in the Added state with Stato "CRE" gives "PrCRE", while the
			' same row once Unchanged gives "PrZZZ".
			If (row.Table.Columns.Contains("Stato")) Then sState = If(row.IsNull("Stato"), "ZZZ", row("Stato").ToString)
			If ((sState = "CRE" Or sState = "ABI") AndAlso (state = DataRowState.Unchanged)) Then sState = "ZZZ"
			' Brutta cosa: elaboro questo stato, ma poi lo stato si riscrive in basso
			If sState = "HID" Then sState = "ZZZ"

			Select Case sTable
				Case "azienda" : sKey = "Az" & sState

				Case "progetto", "progettoaziendaview" : sKey = "Pr" & sState

				Case "macchina", "macchinaprogettoview"
					' Senario: potrebbe essere una linea oppure una rappresentazione reale
					' TRUE  ==> è linea
					' FALSE ==> è macchina
					' NULL	==> prendo l'icona di default
					If row.IsNull("flLinea") AndAlso row.IsNull("GUIDP_Macchina") Then
						' "Ma2" is also reached when flLinea is null but GUIDP_Macchina is set, so
						' only the both-null case gets "Ma0".
						sKey = "Ma0" & sState

					ElseIf Not row.IsNull("flLinea") AndAlso (row("flLinea") = True) Then
						sKey = "Ma1" & sState
					Else
						sKey = "Ma2" & sState
					End If

				Case "fascicolotecnico"
					Dim sTipo As String = If(row.IsNull("Tipo"), "ZZZ", row("Tipo").ToString)
					sKey = priGetFascicoloTecnicoFullKey(row, sTipo, sState)

				' The two-argument overload forces the state to "ZZZ", so docft* rows ignore
				' Stato. For example, "docftdc" always gives "FTDC2ZZZ".
				Case "docftdc" : sKey = priGetFascicoloTecnicoFullKey(row, "DC2")

				Case "docftdf" : sKey = priGetFascicoloTecnicoFullKey(row, "DI2")

				Case "docftmc" : sKey = priGetFascicoloTecnicoFullKey(row, "MC2")

				Case "docftas" : sKey = priGetFascicoloTecnicoFullKey(row, "AS2")

				Case "docftvr" : sKey = priGetFascicoloTecnicoFullKey(row, "VR2")

				Case "docftvrschedaarcampo" : sKey = priGetARCampoFullKey(row)

				Case "norma"
					Dim sTipo As String = If(row.IsNull("Tipo"), "ZZZ", row("Tipo").ToString)
					' Rows whose GUID matches one of the listed global GUIDs get the "SYS" suffix,
					' and every other norma row gets "ZZZ".
					Select Case CType(row("GUID"), Guid)
						Case BaseApp.Current.GlobalGUID("98/37/CE"), _
								 BaseApp.Current.GlobalGUID("2006/42/CE"), BaseApp.Current.GlobalGUID("2006/42/EC"), _
								 BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230"), BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230")
							sKey = "Nor" & sTipo & "SYS"
						Case Else
							sKey = "Nor" & sTipo & "ZZZ"
					End Select

				Case "norcartello"
					Select Case If(row.IsNull("Tipo"), "CA9", row("Tipo").ToString.ToUpperInvariant)
						Case "CA1" : sKey = "Ca1"
						Case "CA2" : sKey = "Ca2"
						Case "CA3" : sKey = "Ca3"
						Case "CAP" : sKey = "CapOPE"
						Case Else : sKey = "Ca9"
					End Select

				Case "norpericolo"
					Select Case If(row.IsNull("Tipo"), "PER", row("Tipo").ToString.ToUpperInvariant)
						Case "PEV" : sKey = "Pev"
						Case "PES" : sKey = "Pes"
						Case "CAP" : sKey = "CapOPE"
						Case Else
							sKey = "Per"
					End Select

				Case "docftvrfascicolotecnicoview"
					' A null Tipo defaults to "SC2", giving for example "FTVRSC2CRE" for an Added
					' row with Stato "CRE".
					Dim sTipo As String = If(row.IsNull("Tipo"), "SC2", row("Tipo").ToString())
					sKey = priGetFascicoloTecnicoFullKey(row, sTipo, sState)

				Case "utente"
					' The privilege is padded to three digits. For example, Privilegio 5 with SYS
					' = 1 gives "Up005SYS", overriding whatever Stato produced.
					Dim sP As String = If(row.IsNull("Privilegio"), "000", CInt(row("Privilegio")).ToString("000"))
					If Not row.IsNull("SYS") AndAlso row("SYS") = 1 Then sState = "SYS"
					sKey = "Up" & sP & sState

			End Select

			' Both the key check and the index lookup go through the current manager instance, not
			' this one, so the key must exist in that instance's 16x16 library.
			If (Not String.IsNullOrEmpty(sKey) AndAlso absIconManager.Current.Library(enIconSize.Size16x16).Images.ContainsKey(sKey)) Then iResult = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey(sKey)
		Catch ex As Exception
			iResult = -1
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try

		Return iResult
	End Function

	' Back compatibility
	Private Function priGetFascicoloTecnicoFullKey(ByVal row As DataRow, ByVal sTipo As String) As String
		Return priGetFascicoloTecnicoFullKey(row, sTipo, "ZZZ")
	End Function

	''' <summary>
	''' Folds many Tipo codes onto shared image keys through FTMASK. For example, "MC1" with state
	''' "ZZZ" gives "FTMC2ZZZ", and "DF3" gives "FTDI2" plus the state. Unlisted codes, including
	''' the "ZZZ" default for a null Tipo, give "FTNILZZZ".
	''' </summary>
	Private Function priGetFascicoloTecnicoFullKey(ByVal row As DataRow, ByVal sTipo As String, ByVal sStato As String) As String
		Dim sKey As String = String.Empty

		Select Case sTipo
			Case "CAP" : sKey = "FTCAPZZZ"
			Case "S10", "S20", "S30", "S40", "S50", "S60" : sKey = "FTCAPZZZ"
			Case "FT1" : sKey = String.Format(FTMASK, sTipo, "ZZZ", String.Empty)
			Case "FT2" : sKey = String.Format(FTMASK, sTipo, "ZZZ", String.Empty)
			Case "FT0", "FT3" : sKey = String.Format(FTMASK, "FT2", "ZZZ", String.Empty)
			Case "DOC", "XLS", "PPT", "PDF", "AS1", "AS2", "MC2", "DC2", "DF1", "DI2"
				sKey = String.Format(FTMASK, sTipo, sStato, String.Empty)
			Case "MC1" : sKey = String.Format(FTMASK, "MC2", sStato, String.Empty)
			Case "DC1", "DC3", "DC4" : sKey = String.Format(FTMASK, "DC2", sStato, String.Empty)
			Case "DF2", "DF3" : sKey = String.Format(FTMASK, "DI2", sStato, String.Empty)
			Case "AX1", "AX2"
				Dim iNormaIcon As Integer = priGetFascicoloTecnicoNormaIcon(row)
				' Modifica per gestione chiavi con controllo iniziale
				sKey = String.Format(FTMASK, "AX2", sStato, iNormaIcon.ToString)
			Case "VR1", "VR2", "SC1", "SC2", "CR2"
				' modifica per tipi scheda VR
				sKey = String.Format(FTMASK, "VR", sTipo, sStato)
			Case "VX1", "VX2"
				Dim iNormaIcon As Integer = priGetFascicoloTecnicoNormaIcon(row)
				' The norm icon number is appended after the mask. Since
				' priGetFascicoloTecnicoNormaIcon returns 0, "VX1" with state "ZZZ" gives
				' "FTVRVX1ZZZ0".
				sKey = String.Format(FTMASK, "VR", sTipo, sStato) & iNormaIcon.ToString
			Case "CKL", "CK1"
				Dim iNormaIcon As Integer = priGetFascicoloTecnicoNormaIcon(row)
				sKey = String.Format(FTMASK, "CK2", sStato, iNormaIcon.ToString)
			Case "PIC" : sKey = String.Format(FTMASK, "BMP", sStato, String.Empty)
			Case "RTF", "TXT" : sKey = String.Format(FTMASK, "RTF", sStato, String.Empty)
			Case "USR", "N01", "N02", "LM2" : sKey = String.Format(FTMASK, "ZZZ", "ZZZ", String.Empty)
			Case Else : sKey = String.Format(FTMASK, "NIL", "ZZZ", String.Empty)
		End Select

		Return sKey
	End Function

	''' <summary>
	''' Returns 0 for every row, so the AX, VX and CK keys all end in "0".
	''' </summary>
	Private Function priGetFascicoloTecnicoNormaIcon(ByVal row As DataRow) As Integer
		Dim iResult As Integer = 0

		Return iResult
	End Function

	''' <summary>
	''' Builds keys of the form ARF + Tipo + Formato + state, using the row's own RowState rather
	''' than the state passed to the caller.
	''' </summary>
	Private Function priGetARCampoFullKey(ByVal row As DataRow) As String
		Dim sKey As String = String.Empty
		Dim sTipo As String = If(row.IsNull("Tipo"), "ZZZ", row("Tipo").ToString.ToUpperInvariant)
		Dim sStato As String = If(row.IsNull("Stato"), "RWR", row("Stato").ToString.ToUpperInvariant)
		Dim sFormato As String = If(row.IsNull("Formato"), String.Empty, row("Formato").ToString.ToUpperInvariant)
		Dim sMask As String = "ARF{0}{1}{2}"

		' A Stato starting with "RO" takes precedence over the Tipo rule. For example, Tipo "EDI"
		' with Stato "ROX" gives the state "SYS".
		If (sStato.StartsWith("RO")) Then
			sStato = "SYS"
		ElseIf (sTipo = "EDI" Or sTipo = "STI") Then
			' "EDI" and "STI" rows show "CRE" while they have pending changes (Added, Modified or
			' Deleted) and "ZZZ" once Unchanged.
			sStato = If(row.RowState <> DataRowState.Unchanged, "CRE", "ZZZ")
		Else
			sStato = "ZZZ"
		End If

		Select Case sTipo
			Case "EDI" : sKey = String.Format(sMask, sTipo, sFormato, sStato)
			Case "CAR" : sKey = String.Format(sMask, sTipo, sFormato, sStato)
			Case "PER" : sKey = String.Format(sMask, sTipo, sFormato, sStato)
			' "STI" ignores Formato, so an added STI row gives "ARFSTIZZZCRE".
			Case "STI" : sKey = String.Format(sMask, sTipo, "ZZZ", sStato)
			Case "NOR" : sKey = String.Format(sMask, sTipo, sFormato, sStato)
			Case "REQ" : sKey = String.Format(sMask, sTipo, sFormato, sStato)
			' An unknown or null Tipo always falls back to "ARFEDITXTZZZ", whatever the Stato or
			' Formato.
			Case Else : sKey = String.Format(sMask, "EDI", "TXT", "ZZZ")
		End Select

		Return sKey
	End Function

#End Region

End Class
