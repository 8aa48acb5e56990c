' Shows the licences in a caller-supplied DataSet in a grid, lets the user pick one with a radio
' column, and exposes the chosen licence's key, access code and activator as properties. The
' caller must assign Licenses, and optionally AccessCodeFilter, before the form loads, because
' Load reads them to choose the table, the layout and the row filter. Each selection change copies
' the selected row's columns into the properties. Those properties' setters enable OK only when
' both key and access code are present. Closing the form raises a confirmation event whose answer
' decides whether the close goes ahead and with which result.
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports System.Text
Imports Jallavik.Framework.UI.List.Events

Namespace Nduja
Public Class frmRevocaLicenza
    Implements IAppWinStyle

    Private sLicenseKey As String = String.Empty
    Private sAccessCode As String = String.Empty
    Private sAccessCodeFilter As String = String.Empty
    Private sActivatedBy As String = String.Empty
    Private dsLicenses As DataSet = Nothing

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property LicenseKey() As String
        Get
            Return sLicenseKey
        End Get
        Private Set(ByVal value As String)
            sLicenseKey = value
            ' OK stays disabled until both values are non-empty, so clearing either one, or a row
            ' with no key, blocks confirmation.
            buOk.Enabled = (Not String.IsNullOrEmpty(sLicenseKey)) And (Not String.IsNullOrEmpty(AccessCode))
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property AccessCode() As String
        Get
            Return sAccessCode
        End Get
        Private Set(ByVal value As String)
            sAccessCode = value
            buOk.Enabled = (Not String.IsNullOrEmpty(LicenseKey)) And (Not String.IsNullOrEmpty(sAccessCode))
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property AccessCodeFilter() As String
        Get
            Return sAccessCodeFilter
        End Get
        Set(ByVal value As String)
            sAccessCodeFilter = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property ActivatedBy() As String
        Get
            Return sActivatedBy
        End Get
        Private Set(ByVal value As String)
            sActivatedBy = value
        End Set
    End Property

    ''' <summary>
    ''' Load reads this DataSet's Tables with no null check, so leaving it Nothing throws inside
    ''' Load's Try and only gets logged.
    ''' </summary>
    Public Property Licenses() As DataSet
        Get
            Return dsLicenses
        End Get
        Set(ByVal value As DataSet)
            dsLicenses = value
        End Set
    End Property

    Private Sub frmRevocaLicenza_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (DialogResult = Windows.Forms.DialogResult.OK) Then

            ' The selected key and activator are passed as arguments to event 88118, and Display
            ' returns the user's Yes, No or Cancel answer.
            BaseApp.Current.EventMan.Generate(88118, LicenseKey, ActivatedBy)
            Select Case BaseApp.Current.EventMan.Display

                Case Core.Log.enMsgBoxResult.Yes
                    ' Rimuovi la licenza e chiudi
                    e.Cancel = False

                Case Core.Log.enMsgBoxResult.No
                    ' Non rimuovere la licenza e resta sulla schermata
                    e.Cancel = True

                ' e.Cancel is left as it was, so the form still closes, but the caller now sees
                ' Cancel instead of OK.
                Case Core.Log.enMsgBoxResult.Cancel
                    ' Torna indietro, non fare nulla.
                    DialogResult = Windows.Forms.DialogResult.Cancel

            End Select

        Else

            ' Every non-OK close, including the window's close box, asks event 88119 first. Any
            ' answer other than Yes or No leaves the close and the result unchanged.
            BaseApp.Current.EventMan.Generate(88119)
            Select Case BaseApp.Current.EventMan.Display

                Case Core.Log.enMsgBoxResult.Yes
                    ' Conferma l'annullamento.
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    e.Cancel = False

                Case Core.Log.enMsgBoxResult.No
                    ' Torna alla schermata di scelta.
                    e.Cancel = True

            End Select

        End If
    End Sub

    Private Sub frmRevocaLicenza_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            grdLicences.ColumnCheckVisible = False
            grdLicences.ColumnRadioVisible = True
            grdLicences.ColumnIconVisible = False

            ' When both tables exist, "Used" wins and "activated" is ignored.
            If Licenses.Tables.Contains("Used") Then

                ' The grid is bound only if its saved layout loads; otherwise it stays empty,
                ' nothing can be selected and OK stays disabled.
                If grdLicences.LoadLayout("NDUJA.REVOKE", False) Then

                    grdLicences.SetDataSource(Licenses, "Used")

                    If Not String.IsNullOrEmpty(AccessCodeFilter) Then
                        labWarning1.Text = BaseApp.GetStringFormat("Hai esaurito tutte le tue licenze per l'ordine con codice '{0}'. Se stai eseguendo una re-installazione, devi prima selezionare la licenza che intendi sostituire.", AccessCodeFilter)
                        ' Single quotes are doubled for the filter expression, so a code AB'1
                        ' becomes CODICEACCESSO = 'AB''1'.
                        grdLicences.BindingSourceFilter = String.Format(" CODICEACCESSO = '{0}' ", AccessCodeFilter.Replace("'", "''"))
                    End If

                End If

            ElseIf Licenses.Tables.Contains("activated") Then

                If grdLicences.LoadLayout("NDUJA.ALFRED.REVOKE", False) Then

                    grdLicences.SetDataSource(Licenses, "activated")

                    If Not String.IsNullOrEmpty(AccessCodeFilter) Then
                        labWarning1.Text = BaseApp.GetStringFormat("Hai esaurito tutte le tue licenze per l'ordine con codice '{0}'. Se stai eseguendo una re-installazione, devi prima selezionare la licenza che intendi sostituire.", AccessCodeFilter)
                        grdLicences.BindingSourceFilter = String.Format(" purchase_access_code = '{0}' ", AccessCodeFilter.Replace("'", "''"))
                    End If

                End If

            Else

                ' With neither known table there is nothing to pick, so the grid is disabled and
                ' OK can never become enabled.
                grdLicences.Enabled = False

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(Core.Log.enGlobalLoggerSeverity.ERR, ex)
        End Try
    End Sub

    Private Sub grdLicences_CustomAspectToStringConverting(sender As Object, e As Jallavik.Framework.UI.List.Events.DataListViewValueCancelEventArgs) Handles grdLicences.CustomAspectToStringConverting
        ' Conversione colonne
        If e.Value IsNot Nothing Then

            ' Formattazione delle date
            If TypeOf e.Value Is Date Then

                ' Dates are converted to local time. The activation/start columns show only the
                ' short date; other date columns show date and time.
                e.Format = If(
                    (e.Column = "DATA_ATTIVAZIONE" Or e.Column = "started_at"),
                    CDate(e.Value).ToLocalTime().ToShortDateString(),
                    CDate(e.Value).ToLocalTime().ToString()
                )

            ElseIf e.Column = "TIPO" Then

                ' Only "DKT" maps to Desktop; every other value, including unexpected ones, is
                ' shown as Client.
                e.Format = If(e.Value = "DKT", "Desktop", "Client")

            ElseIf e.Column = "type" Then

                ' The raw value picks a localised string by key, e.g. "pro" looks up
                ' "license_type_pro".
                e.Format = BaseApp.GetString("license_type_" & e.Value)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the state text of the "type" column from the underlying DataRow instead of the cell
    ''' value, so it can also look at licence_renews_id.
    ''' </summary>
    Private Sub grdLicences_StateAspectGetting(sender As Object, e As Jallavik.Framework.UI.List.Events.DataListViewValueCancelEventArgs) Handles grdLicences.StateAspectGetting
        ' Conversione colonne
        If e.Column = "type" Then
            Dim oRow As DataRow = grdLicences.ObjectToDataRow(e.RowObject)

            If oRow IsNot Nothing Then

                If oRow.Table.Columns.Contains("type") Then

                    ' A null type gives an empty text, and then no "Update " prefix is added.
                    Dim sType As String = If(oRow.IsNull("type"), String.Empty, BaseApp.GetString("license_type_" & oRow.Field(Of String)("type")))

                    If Not String.IsNullOrEmpty(sType) Then

                        If oRow.Table.Columns.Contains("licence_renews_id") AndAlso Not oRow.IsNull("licence_renews_id") Then
                            ' A row that renews another licence is marked, e.g. "Update " followed
                            ' by the translated type.
                            sType = "Update " & sType
                        End If

                    End If

                    e.Value = sType
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Each table stores the same three facts under different column names, so the branch follows
    ''' the table that Load bound.
    ''' </summary>
    Private Sub grdLicences_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdLicences.SelectedIndexChanged
        ' Restituisce le informazioni della licenza da disinstallare come
        ' proprietà del form.
        Dim ozData As DataRow = grdLicences.ObjectToDataRow
        If ozData IsNot Nothing Then

            If ozData.Table.TableName = "Used" Then

                ' A missing computer name falls back to a localised placeholder, so the
                ' confirmation message always has an activator to show.
                ActivatedBy = If(ozData.IsNull("ComputerName"), BaseApp.GetString("(senzanome)"), ozData("ComputerName").ToString)
                LicenseKey = If(ozData.IsNull("CHIAVE"), String.Empty, ozData("CHIAVE").ToString)
                AccessCode = If(ozData.IsNull("CODICEACCESSO"), String.Empty, ozData("CODICEACCESSO").ToString)

            ElseIf ozData.Table.TableName = "activated" Then

                ActivatedBy = If(ozData.IsNull("activated_by"), BaseApp.GetString("(senzanome)"), ozData("activated_by").ToString)
                LicenseKey = If(ozData.IsNull("key"), String.Empty, ozData("key").ToString)
                AccessCode = If(ozData.IsNull("purchase_access_code"), String.Empty, ozData("purchase_access_code").ToString)

            Else

                ' Rows from any other table, or no selection at all, clear all three values; the
                ' setters then disable OK.
                ActivatedBy = String.Empty
                LicenseKey = String.Empty
                AccessCode = String.Empty

            End If

        Else

            ActivatedBy = String.Empty
            LicenseKey = String.Empty
            AccessCode = String.Empty

        End If
    End Sub

#Region " Helpers "

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' Opens the help topic that the constructor registered for this form; the button is only
        ' visible when such a topic exists.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

#End Region

    ''' <summary>
    ''' Runtime-only setup is skipped in design mode, where BaseApp.Current services are not used.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not BaseApp.DesignMode Then

            BaseApp.FixDefaultFont(Controls)
            ' The application window title is appended to the designer caption.
            Text &= " - " & BaseApp.Current.WindowsTitle
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                Icon = BaseApp.Current.ThemeMan.ApplicationIcon(UI.EasyRender.ApplicationUIElement.Form)
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' Orange-red highlight colours are set for grid rows.
            grdLicences.HighlightBackgroundColor = Color.OrangeRed
            grdLicences.HighlightForegroundColor = Color.Black

            ' The help topic is looked up in the global objects under "HelpPage." plus the form's
            ' Name; with no entry, the help button is hidden.
            Dim oPage As Object = BaseApp.Current.GlobalObject("HelpPage." & Name)
            If oPage IsNot Nothing Then
                hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, oPage.ToString)
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns only the title panel as the form's title area for the shared window styling.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Windows.Forms.Control() {panTitolo}
        End Get
    End Property

End Class
End Namespace
