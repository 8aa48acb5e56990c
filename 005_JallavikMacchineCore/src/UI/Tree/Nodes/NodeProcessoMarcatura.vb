' Represents one process-schema item as a checkable tree node, filled from a DataRow or a
' DbDataReader with its ID, check state, CI code, description (into MoreData), GUID and Tipo
' group. The stored enEnableDisableCheckState is the single source of truth: CheckState and
' IsChecked translate between it and the tree's checkbox view. Every real change goes through
' Check, which writes back to the source row and notifies the model. The Tipo value becomes
' GroupName, which is mapped to an icon key, and the CI code becomes the node text.
Imports System.Windows.Forms
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App

Namespace UI.Tree.Nodes

    ''' <summary>
    ''' The class is associated with four names, all sharing the "TipoSchemaProcesso" second
    ''' argument.
    ''' </summary>
    <BaseNodeInfo("MacchinaDomanda01", "TipoSchemaProcesso")>
    <BaseNodeInfo("MacchinaDomanda02", "TipoSchemaProcesso")>
    <BaseNodeInfo("TipoSchemaProcesso", "TipoSchemaProcesso")>
    <BaseNodeInfo("TipoSchemaProcessoRegMac2023", "TipoSchemaProcesso")>
    Public Class NodeProcessoMarcatura
        Inherits BaseNode

#Region "Proprieta'"

        Private iID As Integer
        Private iCheck As enEnableDisableCheckState
        Private sCI As String

        Public Property ID As Integer
            Get
                Return iID
            End Get
            Set(value As Integer)
                iID = value
            End Set
        End Property

        ''' <summary>
        ''' Verifica se questa variabile è selezionata
        ''' </summary>
        Public Overridable Property Check As enEnableDisableCheckState
            Get
                Return iCheck
            End Get
            Set(value As enEnableDisableCheckState)
                ' Assigning the current value does nothing, so re-syncing an unchanged row causes
                ' no write-back and no model notification.
                If iCheck <> value Then
                    iCheck = value
                    ' This keeps the "Check" column of the source row in step with the node when
                    ' the node has a current row that has that column.
                    If CurrentRow IsNot Nothing AndAlso CurrentRow.Table.Columns.Contains("Check") Then CurrentRow("Check") = value
                    ' The model is notified only after a real change, once the row has already
                    ' been updated.
                    proNotifyModel()
                End If
            End Set
        End Property

        Public Overridable Property CI As String
            Get
                Return sCI
            End Get
            Set(value As String)
                sCI = value
            End Set
        End Property

        Public Overrides Property CheckState As CheckState
            Get
                ' CheckedExplicit and YesWithPermission read as Checked, Indeterminate and
                ' YesWithWarning read as Indeterminate, and every other value reads as Unchecked.
                Select Case Check
                    Case enEnableDisableCheckState.CheckedExplicit, enEnableDisableCheckState.YesWithPermission
                        Return CheckState.Checked
                    Case enEnableDisableCheckState.Indeterminate, enEnableDisableCheckState.YesWithWarning
                        Return CheckState.Indeterminate
                    Case Else
                        Return CheckState.Unchecked
                End Select
            End Get
            Set(value As CheckState)
                Dim enValoreAttuale As enEnableDisableCheckState = Check
                Dim enNuovoValore As enEnableDisableCheckState = enValoreAttuale
                ' Negative values count as error states, so the new state comes from the error
                ' family; otherwise it comes from the positive family. For example, Unchecked
                ' gives YesWithError from a negative state but UncheckedExplicit from a
                ' non-negative one.
                If enValoreAttuale < 0 Then
                    'lo stato attuale e' un errore, e quindi devono essere ripristinate le condizioni con valore negativo
                    Select Case value
                        Case CheckState.Checked
                            enNuovoValore = enEnableDisableCheckState.CheckedExplicit
                        Case CheckState.Indeterminate
                            enNuovoValore = enEnableDisableCheckState.Indeterminate
                        Case Else
                            enNuovoValore = enEnableDisableCheckState.YesWithError
                    End Select
                Else
                    'lo stato attuale NON e' un errore, e quindi devono essere ripristinate le condizioni positive
                    Select Case value
                        Case CheckState.Checked
                            enNuovoValore = enEnableDisableCheckState.YesWithPermission
                        Case CheckState.Indeterminate
                            enNuovoValore = enEnableDisableCheckState.YesWithWarning
                        Case Else
                            enNuovoValore = enEnableDisableCheckState.UncheckedExplicit
                    End Select
                End If
                ' The new state goes through Check only when it differs, so the row write-back and
                ' the notification happen at most once.
                If enNuovoValore <> enValoreAttuale Then Check = enNuovoValore
            End Set
        End Property

        Public Overrides Property IsChecked As Boolean
            Get
                ' True only for the two values that CheckState reports as Checked; the
                ' indeterminate-like states count as not checked.
                Return Check = enEnableDisableCheckState.YesWithPermission Or Check = enEnableDisableCheckState.CheckedExplicit
            End Get
            Set(value As Boolean)
                ' Uses the same negative/non-negative split as the CheckState setter: True maps to
                ' CheckedExplicit or YesWithPermission, and False maps to YesWithError or
                ' UncheckedExplicit.
                If Check < 0 Then
                    Check = If(value, enEnableDisableCheckState.CheckedExplicit, enEnableDisableCheckState.YesWithError)
                Else
                    Check = If(value, enEnableDisableCheckState.YesWithPermission, enEnableDisableCheckState.UncheckedExplicit)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gruppo di appartenenza del record
        ''' </summary>
        Public Overrides ReadOnly Property GroupName As String
            Get
                ' Uses the Tipo value loaded by Sync; before any load, or when Tipo is empty, the
                ' fixed group "TipoSchemaProcesso" is returned.
                If Not String.IsNullOrEmpty(sGroupName) Then Return sGroupName
                Return "TipoSchemaProcesso"
            End Get
        End Property
        Private sGroupName As String


        Public Overrides ReadOnly Property IconState As String
            Get
                Dim IMM_FISSA_TECNICA As String = "FT{0}ZZZ"
                ' Matching uses the upper-cased group, so "ft3" and "FT3" both give "FTFT2ZZZ" and
                ' "VR1" gives "FTAS2ZZZ"; the fallback group "TipoSchemaProcesso" matches no case
                ' and gives "FTNILZZZ".
                Dim sGrp = GroupName.ToUpperInvariant()
                Select Case sGrp
                    Case "CAP", "S10", "S20", "S30", "S40", "S50", "S60"
                        Return "FTCAPZZZ"
                    Case "FT1", "FT2", "AS1", "AS2"
                        Return String.Format(IMM_FISSA_TECNICA, sGrp)
                    Case "FT3"
                        Return String.Format(IMM_FISSA_TECNICA, "FT2")
                    Case "VR1", "VR2", "CR2"
                        Return String.Format(IMM_FISSA_TECNICA, "AS2")
                    Case "PER"
                        Return "Per"
                    Case "DF1", "DF2", "DI2", "DF3"
                        Return "FTDI2ZZZ"
                    Case "GRU", "GRU2"
                        Return "ReqCon001"
                    Case "N01", "N02", "LM2"
                        Return "FTZZZZZZ"
                    Case "IBX"
                        Return "ARFSTIZZZZZZ"
                    Case Else
                        Return "FTNILZZZ"
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property IsLeaf As Boolean
            Get
                ' Leaf status follows the current child count rather than the data, so it changes
                ' as children are added or removed.
                Return Me.Nodes.Count = 0
            End Get
        End Property

#End Region

#Region "Metodi Pubblici"

        Public Overrides Function Sync(row As System.Data.DataRow) As Boolean
            If MyBase.Sync(row) Then
                ' Each column is optional here: a missing column or DBNull yields the default (0,
                ' UncheckedExplicit, empty string or Guid.Empty).
                If row.Table.Columns.Contains("ID") AndAlso Not row.IsNull("ID") Then
                    ID = CInt(row("ID"))
                Else
                    ID = 0
                End If
                If row.Table.Columns.Contains("Check") AndAlso Not row.IsNull("Check") Then
                    ' The value is assigned through the property, so a changed value is written
                    ' back to the row's Check column and notified.
                    Check = CType(row("Check"), enEnableDisableCheckState)
                Else
                    Check = enEnableDisableCheckState.UncheckedExplicit
                End If
                If row.Table.Columns.Contains("CI") AndAlso Not row.IsNull("CI") Then
                    CI = row("CI").ToString
                Else
                    CI = String.Empty
                End If
                If row.Table.Columns.Contains("DS") AndAlso Not row.IsNull("DS") Then
                    MoreData = row("DS").ToString
                Else
                    MoreData = String.Empty
                End If
                If row.Table.Columns.Contains("GUID") AndAlso Not row.IsNull("GUID") Then
                    GUID = CType(row("GUID"), Guid)
                Else
                    GUID = Guid.Empty
                End If
                If row.Table.Columns.Contains("Tipo") AndAlso Not row.IsNull("Tipo") Then
                    sGroupName = row("Tipo").ToString
                Else
                    sGroupName = String.Empty
                End If
                ' The CI code becomes the node label and is set only when it differs.
                If CI <> Text Then Text = CI
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Sync(rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                ' Unlike the row overload, this needs the reader to expose every column read here,
                ' since indexing a DbDataReader by a missing name throws; only null values fall
                ' back through BaseApp.NotNull.
                ID = BaseApp.NotNull(rdr("ID"), 0)
                ' A null Check becomes the enum member with value 0, while the row overload uses
                ' UncheckedExplicit.
                Check = CType(BaseApp.NotNull(rdr("Check"), 0), enEnableDisableCheckState)
                CI = BaseApp.NotNull(rdr("CI"), String.Empty).ToString
                MoreData = BaseApp.NotNull(rdr("DS"), String.Empty).ToString
                GUID = CType(BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
                sGroupName = BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
                If CI <> Text Then Text = CI
                Return True
            End If
            Return False
        End Function

#End Region

#Region "Costruttori"

        Public Sub New()
            MyBase.New()
            iID = 0
            ' The field is set directly rather than through the Check setter, so construction
            ' causes no row write-back or notification.
            iCheck = enEnableDisableCheckState.UncheckedExplicit
            sCI = String.Empty
            sGroupName = String.Empty
        End Sub

        Public Sub New(row As System.Data.DataRow)
            ' No field is assigned here; the row is handled by the base constructor alone.
            MyBase.New(row)
        End Sub

        Public Sub New(rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)
            ' After base construction this repeats the same field reads as Sync(rdr), but sets
            ' Text to CI unconditionally.
            ID = BaseApp.NotNull(rdr("ID"), 0)
            Check = CType(BaseApp.NotNull(rdr("Check"), 0), enEnableDisableCheckState)
            CI = BaseApp.NotNull(rdr("CI"), String.Empty).ToString
            MoreData = BaseApp.NotNull(rdr("DS"), String.Empty).ToString
            GUID = CType(BaseApp.NotNull(rdr("GUID"), Guid.Empty), Guid)
            sGroupName = BaseApp.NotNull(rdr("Tipo"), String.Empty).ToString
            Text = CI
        End Sub

#End Region

    End Class
End Namespace
