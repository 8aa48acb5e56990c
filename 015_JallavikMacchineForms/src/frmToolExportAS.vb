Imports Jallavik.Framework.App

Public Class frmToolExportAS
	Implements IAppWinStyle


    ''' <summary>Rappresenta il nome originale della tabella usata per definire i tipi di modelli.</summary>
    Public Const MODELLO_TIPO As String = "ModelloTipo"

    Private dsLocaleDataSet As DataSet
    Public Property LocaleDataSet() As DataSet
        Get
            If Not BaseApp.DesignMode Then
                ' When nothing was passed in, this falls back on first read to the application
                ' data set.
                If dsLocaleDataSet Is Nothing Then
                    dsLocaleDataSet = BaseApp.Current.LocaleDataSet
                End If
            End If
            Return dsLocaleDataSet

        End Get
        Protected Set(ByVal Value As DataSet)
            dsLocaleDataSet = Value
        End Set
    End Property


    Public ReadOnly Property SelectedFieldText() As String
        Get
            If comCampo.SelectedIndex >= 0 Then
                ' Returns the CI column value, not the DS text shown in the list.
                Return comCampo.SelectedValue.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            'Ritorna il nome del file da esportare
            Return txtNomeFile.Text
        End Get
    End Property

    Public ReadOnly Property FlagOpenFile() As Boolean
        Get
            'Ritorna l'indicazione se il file dovrà essere aperto dopo l'esportazione
            Return cheOpen.Checked
        End Get
    End Property

    Private Sub frmToolExportAS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Stores the list position, not the CI value, so it matches the same row only while the
		' table keeps its order. It is -1 when nothing is selected, and it is saved on cancel too,
		' because FormClosed runs for every close.
		My.Settings.ASExportField = comCampo.SelectedIndex
		My.Settings.Save()
	End Sub

	Private Sub frmToolExportAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		' i.e. : caricamento lista dei tipi di modello
		If Not BaseApp.DesignMode AndAlso LocaleDataSet.Tables.Count > 0 AndAlso LocaleDataSet.Tables.Contains(MODELLO_TIPO) Then
			bsLocaleTipo.DataSource = LocaleDataSet
			bsLocaleTipo.DataMember = MODELLO_TIPO

			comCampo.DisplayMember = "DS"
			comCampo.ValueMember = "CI"
			comCampo.DataSource = bsLocaleTipo
		End If

		' Export needs both a selected row and a file name. This same rule is repeated in both
		' change handlers and must stay identical in all three places.
		buOk.Enabled = (comCampo.SelectedIndex >= 0) And (Not String.IsNullOrEmpty(txtNomeFile.Text))
	End Sub


    Private Sub buScegli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buScegli.Click
        diaSave.Filter = BaseApp.Current.GetDialogFilter("TXT")
        diaSave.AddExtension = True
        diaSave.FilterIndex = 1
        If diaSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtNomeFile.Text = diaSave.FileName
        Else
            ' Cancelling the dialog clears the file name. That disables export, and the binding
            ' writes the empty name back to the settings.
            txtNomeFile.Text = String.Empty
        End If
    End Sub

    Private Sub comCampo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comCampo.SelectedIndexChanged
		buOk.Enabled = (comCampo.SelectedIndex >= 0) And (Not String.IsNullOrEmpty(txtNomeFile.Text))
	End Sub

	Private Sub txtNomeFile_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNomeFile.TextChanged
		buOk.Enabled = (comCampo.SelectedIndex >= 0) And (Not String.IsNullOrEmpty(txtNomeFile.Text))
	End Sub

	''' <summary>Raggruppamento inizializzazione componenti principale</summary>
	Public Sub New(ByRef dsLocaleDataSetNEW As DataSet)

		':: Imposta il DataSet da utilizzare
		LocaleDataSet = dsLocaleDataSetNEW

		':: Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        If BaseApp.DesignMode Then Return

        ':: Add any initialization after the InitializeComponent() call.
        InitializeMoreComponent()

        ':: Applicazione stile
        If BaseApp.Current.ThemeMan IsNot Nothing Then
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If

        ':: Per forzare il FONT del TEMA PRINCIPALE (in esecuzione) sui controlli del form 
        'che vengono inizializzati a run-time come quelli che loro definiscono autonomamente
        ' nell'eventuale costruttore del proprio tema
        BaseApp.FixDefaultFont(Me.Controls)
	End Sub

	''' <summary>Raggruppamento inizializzazione componenti NON Designer-Generated</summary>
	Public Sub InitializeMoreComponent()
		' Layout is resumed in Finally, so a failed text lookup is logged and the remaining
		' controls keep their designer texts.
		Try
			Me.SuspendLayout()

			' assegnazione descrizioni dei controlli
			Me.Text = BaseApp.GetString("Esporta campo su file esterno")
			labJunk.Text = BaseApp.GetStringFormat("Esportazione campo su file esterno. {0}Seleziona i campi da esportare, il file e il formato di destinazione.", Environment.NewLine)
			labCampo.Text = BaseApp.GetString("Seleziona il campo da esportare:")
			labNomeFile.Text = BaseApp.GetString("Scegli il percorso e il formato del file di destinazione:")
			cheOpen.Text = BaseApp.GetString("Apri il file generato dopo l'esportazione")
			buOk.Text = BaseApp.GetString("&Esporta")
			buCancel.Text = BaseApp.GetString("&Annulla")
		Catch ex As Exception
			BaseApp.Current.GlobalLogger.Append(ex)
		Finally
			Me.ResumeLayout()
		End Try
	End Sub


#Region " IAppWinStyle Membri "

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

End Class
