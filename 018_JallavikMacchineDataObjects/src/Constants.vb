''' <summary>
''' Supplies shared string constants and lazily loaded message masks for the data objects. PARENT is
''' the key doAzienda writes into a child command's load configuration. Each mask property reads its
''' text once through Framework.App.BaseApp.GetString and keeps it in a private shared field for
''' later reads. Callers fill the masks' placeholders with String.Format, as doAzienda.FillIndex
''' does for index, delete, attachment-relation and statistics messages. The private constructor
''' leaves the type usable only through its shared members.
''' </summary>
Public Class Constants

	''' <summary>
	''' doAzienda.Fill stores "Azienda" under this key before passing a command to the fraBLOB data
	''' object, and FillIndex's callers read no other constant from here.
	''' </summary>
	Public Const PARENT As String = "Parent"
	Public Const LOCALE As String = "Locale"
	Public Const LITE As String = "Lite"
	Public Const MASTER As String = "Master"

       ''' <summary>
       ''' Starts as Nothing and is shared by every caller in the process; it is set on the first
       ''' read of FILLINDEX_MASK.
       ''' </summary>
       Private Shared sFILLINGINDEX_MASK As String

       Public Shared ReadOnly Property FILLINDEX_MASK As String
           Get
               ' A null or empty value means the text has not been fetched yet, so an empty result
               ' from GetString is fetched again on every read instead of being kept.
               If (String.IsNullOrEmpty(sFILLINGINDEX_MASK)) Then
                   sFILLINGINDEX_MASK = Framework.App.BaseApp.GetString("Preparazione indici {0}")
               End If
               Return sFILLINGINDEX_MASK
           End Get
       End Property

       Private Shared sDELETINGCOMMAND_MASK As String

	Public Shared ReadOnly Property DELETINGCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sDELETINGCOMMAND_MASK)) Then
                   sDELETINGCOMMAND_MASK = Framework.App.BaseApp.GetString("Eliminazione {0} in corso...")
               End If
               Return sDELETINGCOMMAND_MASK
           End Get
	End Property

       Private Shared sCOPYINGCOMMAND_MASK As String

	Public Shared ReadOnly Property COPYINGCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sCOPYINGCOMMAND_MASK)) Then
                   sCOPYINGCOMMAND_MASK = Framework.App.BaseApp.GetString("Copia {0} in corso...")
               End If
               Return sCOPYINGCOMMAND_MASK
           End Get
	End Property

       Private Shared sDELETEDCOMMAND_MASK As String

	Public Shared ReadOnly Property DELETEDCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sDELETEDCOMMAND_MASK)) Then
                   ' This mask has two placeholders, {0} and {1}, so String.Format needs two
                   ' arguments, unlike the one-placeholder masks around it.
                   sDELETEDCOMMAND_MASK = Framework.App.BaseApp.GetString("Eliminazione di {0} {1} completata")
               End If
               Return sDELETEDCOMMAND_MASK
           End Get
	End Property

       Private Shared sSTATSFOR_MASK As String

	Public Shared ReadOnly Property STATSFOR_MASK() As String
		Get
			If (String.IsNullOrEmpty(sSTATSFOR_MASK)) Then
                   ' FillIndex formats this mask as the description of the delete command it
                   ' queues for the Statistiche table.
                   sSTATSFOR_MASK = Framework.App.BaseApp.GetString("record statistici per {0}")
			End If

			Return sSTATSFOR_MASK
		End Get
	End Property

	Private Shared sRELSFORATTACH_MASK As String

	Public Shared ReadOnly Property RELSFORATTACH_MASK() As String
		Get
			If (String.IsNullOrEmpty(sRELSFORATTACH_MASK)) Then
                   ' FillIndex formats this mask as the description of the delete command it
                   ' queues for the relRTFAllegato table.
                   sRELSFORATTACH_MASK = Framework.App.BaseApp.GetString("relazioni allegati/{0}")
			End If

			Return sRELSFORATTACH_MASK
		End Get
	End Property


       Private Shared sFILLCOMMAND_MASK As String

	Public Shared ReadOnly Property FILLCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sFILLCOMMAND_MASK)) Then
                   sFILLCOMMAND_MASK = Framework.App.BaseApp.GetString("Caricamento dati tabella {0}")
               End If
               Return sFILLCOMMAND_MASK
           End Get
	End Property

       Private Shared sUPDATECOMMAND_MASK As String

	Public Shared ReadOnly Property UPDATECOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sUPDATECOMMAND_MASK)) Then
                   sUPDATECOMMAND_MASK = Framework.App.BaseApp.GetString("Salvataggio dati tabella {0}")
               End If
               Return sUPDATECOMMAND_MASK
           End Get
	End Property

       Private Shared sUPDATESTATSCOMMAND_MASK As String

	Public Shared ReadOnly Property UPDATESTATSCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sUPDATESTATSCOMMAND_MASK)) Then
                   sUPDATESTATSCOMMAND_MASK = Framework.App.BaseApp.GetString("Salvataggio record statistici per tabella {0}")
               End If
               Return sUPDATESTATSCOMMAND_MASK
		End Get
	End Property

	Private Shared sFILLSTATSCOMMAND_MASK As String

	Public Shared ReadOnly Property FILLSTATSCOMMAND_MASK() As String
		Get
               If (String.IsNullOrEmpty(sFILLSTATSCOMMAND_MASK)) Then
                   sFILLSTATSCOMMAND_MASK = Framework.App.BaseApp.GetString("Caricamento record statistici per tabella {0}")
               End If
               Return sFILLSTATSCOMMAND_MASK
           End Get
	End Property

	''' <summary>
	''' Private, so no instance can be created and every member must be reached through the class
	''' name.
	''' </summary>
	Private Sub New()

	End Sub

End Class
