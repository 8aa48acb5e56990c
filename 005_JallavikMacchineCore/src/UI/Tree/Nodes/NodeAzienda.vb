' Represents a company as a tree node that is filled from either a DataRow or a DbDataReader
' through Sync. Sync copies the company name into Text, and also copies the GUID, the state code
' and the bracketed phone number. The state code drives the icon key. After construction from
' data, the current user's role and authorization set UserAllowedOperation, using the GUID and the
' permitted-project count. The two Sync overloads differ: only the reader path reads the project
' count and the modification date, while the row path resets them to 0 and Date.MinValue.
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.App
Imports Jallavik.Framework

Namespace UI.Tree.Nodes

    ''' <summary>
    ''' Rappresenta un'azienda
    ''' </summary>
    <BaseNodeInfo("Azienda", "Societa")>
    Public Class NodeAzienda
        Inherits BaseNode

#Region "Proprieta'"

        Private sStato As String
        Public Property Stato As String
            Get
                Return sStato
            End Get
            Set(value As String)
                sStato = value
            End Set
        End Property

        Private iTotProgettiPermessi As Integer
        Public Property TotProgettiPermessi As Integer
            Get
                Return iTotProgettiPermessi
            End Get
            Protected Set(value As Integer)
                iTotProgettiPermessi = value
            End Set
        End Property

        ''' <summary>
        ''' The icon key is built from the upper-cased state: "blo" gives "AzBLO" and "DEL" gives
        ''' "AzDEL", while any other state, including the default "ZZZ", gives "AzZZZ".
        ''' </summary>
        Public Overrides ReadOnly Property IconState As String
            Get
                Select Case Stato.ToUpperInvariant()
                    Case "BLO", "DEL"
                        Return "Az" & Stato.ToUpperInvariant()
                    Case Else
                        Return "AzZZZ"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Gruppo di appartenenza del record
        ''' </summary>
        Public Overrides ReadOnly Property GroupName As String
            Get
                Return "Azienda"
            End Get
        End Property

        Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
            Get
                ' The flags are OR-combined, so the edit menu enables item editing, attachments,
                ' delete, selection delete and the operations table together.
                Return enEditMenuState.EditItem Or enEditMenuState.ModificaAllegati Or enEditMenuState.DeleteEnabled Or enEditMenuState.EliminaSelezione Or enEditMenuState.TabellaOperazioni
            End Get
        End Property

#End Region

#Region "Metodi Pubblici"

        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            ' Fields are copied only when the base Sync accepts the row; otherwise nothing changes
            ' and False is returned.
            If MyBase.Sync(row) Then
                Dim sRagioneSociale = row("RagioneSociale").ToString
                ' Text is assigned only when the name differs, so an unchanged name leaves the
                ' Text setter untouched.
                If sRagioneSociale <> Me.Text Then Me.Text = sRagioneSociale
                Me.GUID = CType(row("GUID"), Guid)
                Stato = row("Stato").ToString
                MoreData = row("Tel").ToString
                ' The row path has no permitted-project count, so the count is reset to 0, and
                ' anything that decides on it then sees zero.
                Me.TotProgettiPermessi = 0
                ' A phone of "055 1234" becomes "(055 1234)"; an empty phone stays empty, so no
                ' empty brackets appear.
                If Not String.IsNullOrEmpty(MoreData) Then MoreData = String.Format("({0})", MoreData)
                UltimaModifica = Date.MinValue
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                Dim sRagioneSociale = rdr("RagioneSociale").ToString
                If sRagioneSociale <> Me.Text Then Me.Text = sRagioneSociale
                Me.GUID = CType(rdr("GUID"), Guid)
                Stato = rdr("Stato").ToString
                MoreData = BaseApp.NotNull(rdr("Tel"), String.Empty)
                ' Unlike the row path, the reader path loads the permitted-project count and the
                ' modification date, falling back to 0 and Date.MinValue through BaseApp.NotNull.
                Me.TotProgettiPermessi = BaseApp.NotNull(rdr("TotaleProgettiPermessi"), 0)
                If Not String.IsNullOrEmpty(MoreData) Then MoreData = String.Format("({0})", MoreData)
                UltimaModifica = BaseApp.NotNull(rdr("dtModifica"), Date.MinValue)
                Return True
            End If
            Return False
        End Function

        Public Overrides Function CheckRowVersion(row As DataRow) As Boolean
            ' Always False, whatever the row holds.
            Return False
        End Function

        ''' <summary>
        ''' Sets UserAllowedOperation from the logged-in user's role; when no user is logged in, the
        ''' value is left as it was. Guests are denied, while administrators and roles not listed
        ''' are allowed.
        ''' </summary>
        Protected Sub proSetUserAllowedOperation()
            Try
                If clUtente.CurrentUser.IsLogged Then
                    Dim enRole As enRuoliUtente = clUtente.CurrentUser.Ruolo
                    Select Case enRole
                        Case enRuoliUtente.Ospite
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                        Case enRuoliUtente.Tecnico
                            ' A technician is denied when authorization 11274 says Nega; otherwise
                            ' only a per-GUID value of exactly 255 for this company allows the
                            ' node, and any other value denies it.
                            Dim clAuth As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(11274)
                            If clAuth.Valore = enValoreAutorizzazione.Nega Then
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                            ElseIf clAuth.ValorePerGUID(GUID) = 255 Then
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                            Else
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                            End If
                        Case enRuoliUtente.Ospite
                            If Me.TotProgettiPermessi = 0 Then
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                            Else
                                Me.UserAllowedOperation = UserAllowedOperationEnum.PartiallyDeny
                            End If
                        Case enRuoliUtente.Amministratore
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                        Case Else
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                    End Select
                End If
            Catch ex As Exception
                ' Any failure is logged and swallowed, so the permission keeps its previous value
                ' and node construction does not stop.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#Region "Costruttori"

        Public Sub New()
            MyBase.New()
            ' The parameterless node starts in state "ZZZ", which IconState maps to "AzZZZ".
            sStato = "ZZZ"
            iTotProgettiPermessi = 0
        End Sub

        Public Sub New(row As System.Data.DataRow)
            MyBase.New(row)
            ' Permissions are computed after the base constructor, so they use the GUID and
            ' project count as that construction left them.
            proSetUserAllowedOperation()
        End Sub

        Public Sub New(rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)
            proSetUserAllowedOperation()
        End Sub

#End Region

    End Class
End Namespace
