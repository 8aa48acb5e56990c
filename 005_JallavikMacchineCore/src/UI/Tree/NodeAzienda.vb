' Tree node for a company. It carries the company name as its text, a state code that selects its
' icon and a bracketed phone number in MoreData, all refreshed from either a DataRow or the
' current reader row through Sync. Its constructor also decides, from the logged-in user's role,
' what that user may do with this company.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users

Namespace UI.Tree
    ''' <summary>
    ''' Tree Node dell'Azienda
    ''' </summary>
    <BaseNodeInfo("Azienda")> _
    Public Class NodeAzienda
        Inherits BaseNode

        ''' <summary>
        ''' Holds the state code read from the "Stato" column; the constructor sets it to "ZZZ".
        ''' </summary>
        Private sStato As String 'Modifica 09/01/2010
        Public Property Stato() As String
            Get
                Return sStato
            End Get
            Set(value As String)
                sStato = value
            End Set
        End Property

        Public Overrides ReadOnly Property IconState() As String
            Get
                ' Only "BLO" and "DEL", in any letter case, get their own icon key ("AzBLO",
                ' "AzDEL"). Every other state, including the empty string that a null column
                ' produces, maps to "AzZZZ".
                Select Case Me.Stato.ToUpperInvariant
                    Case "BLO", "DEL"
                        Return "Az" & Me.Stato.ToUpperInvariant
                    Case Else
                        Return "AzZZZ"
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName() As String
            Get
                Return "Azienda"
            End Get
        End Property

        ''' <summary>
        ''' Updates text, state and phone from a DataRow; unlike the reader overload, it leaves the
        ''' last-modified time untouched. It returns False only for a null row.
        ''' </summary>
        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            If row IsNot Nothing Then
                Dim sTmp As String = row("RagioneSociale").ToString
                ' The text is assigned only when it differs, so an unchanged name does not go
                ' through the setter.
                If sTmp <> Text Then Text = sTmp
                Me.Stato = row("Stato").ToString

                ' A null phone column gives an empty string here, which the emptiness check below
                ' leaves unwrapped.
                Me.MoreData = row("Tel").ToString

                'Modifica 09/01/2010 Inizio
                'Aggiunta del campo telefono nella descrizione dei items del tree dell'Azienda
                If Not String.IsNullOrEmpty(Me.MoreData) Then
                    ' Example: a phone value 0123 becomes "(0123)".
                    Me.MoreData = "(" & Me.MoreData & ")"
                End If
                'Modifica 09/01/2010 Fine

                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reader overload used by the tree model's merge. It also stores dtModifica, so the next
        ''' load can skip Sync when the row has not changed.
        ''' </summary>
        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If rdr IsNot Nothing Then
                Dim sTmp As String = rdr("RagioneSociale").ToString
                If sTmp <> Text Then Text = sTmp
                Me.Stato = rdr("Stato").ToString

                Me.MoreData = CStr(BaseApp.NotNull(Of Object)(rdr("Tel"), String.Empty))

                'Modifica 09/01/2010 Inizio
                'Aggiunta del campo telefono nella descrizione dei items del tree dell'Azienda
                If (Me.MoreData <> String.Empty) Then
                    Me.MoreData = "(" & Me.MoreData & ")"
                End If
                'Modifica 09/01/2010 Fine

                Me.dtUltimaModifica = CDate(BaseApp.NotNull(Of Object)(rdr("dtModifica"), Date.MinValue))

                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Non utilizzata
        ''' </summary>
        Public Overrides Function CheckRowVersion(row As System.Data.DataRow) As Boolean
            ' Returns False for every row.
            Return False
        End Function

        ''' <summary>
        ''' Sets the access level only when a user is logged in; otherwise UserAllowedOperation
        ''' keeps whatever value BaseNode gives it. Any exception while reading the user or the
        ''' authorization is logged, and the node is still created.
        ''' </summary>
        Public Sub New(sRagioneSociale As String, gGUID As Guid, iTotProgettiPermessi As Integer)
            MyBase.New(sRagioneSociale)
            Me.sStato = "ZZZ" 'Modifica 09/01/2010

            Me.GUID = gGUID

            'Imposto eventuali restrizioni di accesso sull'azienda 
            Try
                If Jallavik.Framework.Users.clUtente.CurrentUser.IsLogged Then
                    Select Case Jallavik.Framework.Users.clUtente.CurrentUser.Ruolo
                        Case enRuoliUtente.Configuratore
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed

                        Case enRuoliUtente.Denied
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Deny

                        Case enRuoliUtente.Limited
                            ' For Limited users, a denying authorization blocks the company
                            ' outright; otherwise only companies whose GUID is assigned to the
                            ' user are allowed.
                            Dim Auth As Jallavik.Framework.Users.clAutorizzazioneUtente = Jallavik.Framework.Users.clUtente.CurrentUser.GetAuthorization(11274)
                            If Auth.Valore = Jallavik.Framework.Users.enValoreAutorizzazione.Nega Then
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                            Else
                                If Auth.ValorePerGUID(gGUID) = Jallavik.Framework.Users.enTagPermessi.Assegna Then
                                    Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                                Else
                                    Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                                End If
                            End If

                        Case enRuoliUtente.Normalizzato
                            ' Normalizzato users with no permitted projects are denied; with at
                            ' least one, they get PartiallyDeny.
                            If iTotProgettiPermessi = 0 Then
                                Me.UserAllowedOperation = UserAllowedOperationEnum.Deny
                            Else
                                Me.UserAllowedOperation = UserAllowedOperationEnum.PartiallyDeny
                            End If

                        Case Else
                            Me.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                    End Select
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Parameterless form with an empty name, an empty GUID and zero permitted projects, so a
        ''' Normalizzato user gets Deny.
        ''' </summary>
        Public Sub New()
            Me.New(String.Empty, Guid.Empty, 0)
        End Sub

    End Class
End Namespace
