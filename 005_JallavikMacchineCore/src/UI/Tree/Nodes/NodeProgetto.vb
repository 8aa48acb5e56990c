' Defines a project node, registered for object "Progetto" under parent "Azienda". Its Sync
' overrides run from the base row and reader constructors and load CI as the text, along with
' GUID, status, line flag and modification date. When the line flag is on, the node keeps a
' GUID-keyed map of machine nodes reached through its default property. The row and reader
' constructors then compute UserAllowedOperation from the current user's authorization, using the
' GUID that Sync has just set. The status code chooses the icon key.
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.App

Namespace UI.Tree.Nodes

    <BaseNodeInfo("Progetto", "Azienda")>
    Public Class NodeProgetto
        Inherits BaseNode

        ''' <summary>
        ''' Gets "ZZZ" only from the parameterless constructor. Row and reader construction set it
        ''' through Sync.
        ''' </summary>
        Private sStato As String

        Public Property Stato As String
            Get
                Return Me.sStato
            End Get

            Set(value As String)
                Me.sStato = value
            End Set
        End Property

        Private boLinea As Boolean

        Public Property flLinea As Boolean
            Get
                Return Me.boLinea
            End Get

            Set(value As Boolean)
                ' An existing machine dictionary is kept while the value stays true, so entries
                ' added through Linea survive. Sync assigns this on every refresh.
                Me.boLinea = value
                If Me.boLinea Then
                    If Me.dicLinee Is Nothing Then Me.dicLinee = New Dictionary(Of Guid, NodeMacchina)
                    Me.MoreData = "(linea)"
                Else
                    Me.dicLinee = Nothing
                    Me.MoreData = String.Empty
                End If
            End Set

        End Property

        Private dicLinee As Dictionary(Of Guid, NodeMacchina)

        ''' <summary>
        ''' Returns Nothing when this isn't a line or the GUID is unknown. Setting adds or replaces
        ''' an entry, and is ignored when this isn't a line.
        ''' </summary>
        Default Public Property Linea(ByVal gGUIDMacchina As Guid) As NodeMacchina
            Get
                Dim nMacchina As NodeMacchina = Nothing

                If Me.flLinea Then
                    If Not Me.dicLinee.TryGetValue(gGUIDMacchina, nMacchina) Then
                        Return Nothing
                    End If
                End If

                Return nMacchina
            End Get

            Set(value As NodeMacchina)
                If Me.flLinea Then
                    If Not Me.dicLinee.ContainsKey(gGUIDMacchina) Then
                        Me.dicLinee.Add(gGUIDMacchina, value)
                    Else
                        Me.dicLinee(gGUIDMacchina) = value
                    End If
                End If
            End Set

        End Property

        Public Overrides ReadOnly Property IconState As String
            Get
                ' Case-insensitive. Example: "ter" gives "PrTER", while any code other than the
                ' four listed gives "PrZZZ".
                Select Case Me.Stato.ToUpperInvariant
                    Case "BLO", "DEL", "INU", "TER"
                        Return $"Pr{Me.Stato.ToUpperInvariant}"
                    Case Else
                        Return $"PrZZZ"
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName As String
            Get
                Return "Progetto"
            End Get
        End Property

        Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
            Get
                Return enEditMenuState.EditItem Or enEditMenuState.DeleteEnabled Or enEditMenuState.CanBloccaBlindato Or enEditMenuState.CanSbloccaBlindato Or enEditMenuState.CanCreaArticolato Or enEditMenuState.CanGestisciArticolato
            End Get
        End Property

        Public Overrides Function Sync(ByVal row As DataRow) As Boolean
            If MyBase.Sync(row) Then

                Dim sCI As String = row("CI").ToString

                ' Going through the GUID property also copies the value into Tag.
                Me.GUID = row("GUID")

                Me.Stato = row("Stato").ToString
                ' A DBNull flag counts as False.
                Me.flLinea = Not row.IsNull("flLinea") AndAlso DirectCast(row("flLinea"), Boolean)

                ' Assigns only on a difference, so an unchanged CI raises no change event.
                If Not sCI = Me.Text Then Me.Text = sCI

                ' The row path resets the date to MinValue, while the reader path reads
                ' dtModifica.
                Me.UltimaModifica = Date.MinValue

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Sync(ByVal rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                Dim sCI As String = rdr("CI").ToString

                Me.GUID = rdr("GUID")

                Me.Stato = rdr("Stato").ToString
                ' Both calls pass a fallback value (False, and later Date.MinValue) alongside the
                ' column.
                Me.flLinea = BaseApp.NotNull(rdr("flLinea"), False)

                If Not sCI = Me.Text Then Me.Text = sCI

                Me.UltimaModifica = BaseApp.NotNull(rdr("dtModifica"), Date.MinValue)

                Return True
            End If

            Return False
        End Function

        Public Overrides Function CheckRowVersion(row As DataRow) As Boolean
            ' True only when the row has both versions and GUIDP_Azienda differs between the
            ' original and the current version.
            Return MyBase.CheckRowVersion(row) AndAlso row("GUIDP_Azienda", DataRowVersion.Current) <> row("GUIDP_Azienda", DataRowVersion.Original)
        End Function

        Protected Sub proSetUserAllowedOperation()
            Try
                ' Acts only for the Utente role. Nega on the authorization denies everything.
                ' Otherwise the per-GUID value decides: Consentita gives Allowed, anything else
                ' Deny. An exception is logged and leaves the value unchanged.
                If clUtente.CurrentUser.IsLogged AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente Then
                    Dim objAutorizzazione As clAutorizzazioneUtente = clUtente.CurrentUser.GetAuthorization(enOggettoAutorizzazione.IsReadOnlyAziende)

                    If objAutorizzazione.Valore = enValoreAutorizzazione.Nega Then
                        MyBase.UserAllowedOperation = UserAllowedOperationEnum.Deny
                    Else
                        If CType(objAutorizzazione.ValorePerGUID(Me.GUID), enAuthValue) = enAuthValue.Consentita Then
                            MyBase.UserAllowedOperation = UserAllowedOperationEnum.Allowed
                        Else
                            MyBase.UserAllowedOperation = UserAllowedOperationEnum.Deny
                        End If
                    End If
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Used by the factory when no row or reader is given: status "ZZZ", and not a line.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.sStato = "ZZZ"
            Me.boLinea = False
            Me.dicLinee = Nothing
        End Sub

        Public Sub New(ByVal row As DataRow)
            MyBase.New(row)

            ' Runs after the base constructor's Sync, so Me.GUID already holds the loaded value.
            Me.proSetUserAllowedOperation()
        End Sub

        Public Sub New(ByVal rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)

            Me.proSetUserAllowedOperation()
        End Sub

    End Class

End Namespace
