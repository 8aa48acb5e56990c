' Tree node for the items of a machine's technical file, whose behaviour is chosen almost entirely
' by the three-letter GroupName code. Sync copies the revision, description, location and icon
' number out of a DataRow or DbDataReader, then rebuilds the displayed text through proGetText.
' The overridden properties derive the chapter/system classification, the icon key, the extra
' column text, leaf status and the allowed edit operations from that same group code. Group
' comparisons are exact-case strings, except in IconState, which upper-cases the group first.
Option Explicit On
Option Infer Off

Imports Jallavik.Framework
Imports Jallavik.Framework.App

Namespace UI.Tree.Nodes

    <BaseNodeInfo("FascicoloTecnico", "Macchina")>
    Public Class NodeOrderedFT
        Inherits NodeOrdered

        ''' <summary>
        ''' Starts from empty values, then computes the caption with no location yet, so it shows
        ''' just the base text.
        ''' </summary>
        Public Sub New()
            iAXIconNumber = -1
            sDS = String.Empty
            sLocalizzazione = String.Empty
            Text = proGetText()
        End Sub
        Public Sub New(ByVal row As System.Data.DataRow)
            MyBase.New(row)
        End Sub

        Public Sub New(rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)
        End Sub

#Region "Self Properties"
        ''' <summary>
        ''' -1 means "not set"; the getter reports it as 0, so callers never see a negative icon
        ''' index.
        ''' </summary>
        Private iAXIconNumber As Integer
        Public Overridable Property AXIconNumber() As Integer
            Get
                If iAXIconNumber = -1 Then iAXIconNumber = 0
                Return iAXIconNumber
            End Get
            Protected Set(value As Integer)
                iAXIconNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Description text; MoreData shows it for the S10–S50 and CAP chapter groups.
        ''' </summary>
        Private sDS As String
        Public Overridable Property DS As String
            Get
                Return sDS
            End Get
            Set(ByVal value As String)
                sDS = value
            End Set
        End Property

        ''' <summary>
        ''' Location text, appended in brackets to the caption of non-chapter nodes.
        ''' </summary>
        Private sLocalizzazione As String
        Public Overridable Property Localizzazione As String
            Get
                Return sLocalizzazione
            End Get
            Set(ByVal value As String)
                sLocalizzazione = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Appends the location to the base caption, e.g. base "Motore" with location "Zona A"
        ''' becomes "Motore (Zona A)". Chapters keep the plain base text.
        ''' </summary>
        Protected Overrides Function proGetText() As String
            Dim text As String = MyBase.proGetText

            If Not String.IsNullOrEmpty(Localizzazione) AndAlso Not IsCapitolo Then
                text = String.Format("{0} ({1})", text, Localizzazione)
            End If

            Return text
        End Function

#Region "Overrides"
        ''' <summary>
        ''' CAP is a chapter but not a system item (IsSistema omits it), so the two properties
        ''' differ only on that code.
        ''' </summary>
        Public Overrides ReadOnly Property IsCapitolo() As Boolean
            Get
                Dim res As Boolean = False
                Select Case GroupName
                    Case "FT0", "FT1", "FT2", "FT3", "S10", "S20", "S30", "S40", "S50", "S60", "CAP"
                        res = True
                    Case Else
                        res = False
                End Select

                Return res
            End Get
        End Property

        ''' <summary>
        ''' Groups not listed fall to Case Else and keep the initial False.
        ''' </summary>
        Public Overrides ReadOnly Property IsSistema() As Boolean
            Get
                Dim res As Boolean = False

                Select Case GroupName
                    Case "FT0", "FT1", "FT2", "FT3", "S10", "S20", "S30", "S40", "S50", "S60"
                        ' Figure generate durante l'export
                        res = True
                    Case "AS1", "AS2"
                        ' Figure analisi di sicurezza
                        res = True
                    Case "AX1", "AX2"
                        ' Può essere assonometria o vista principale
                        res = True
                    Case "VR1", "VR2", "VX1", "VX2"
                        ' Viste generale rischi e viste x rischio
                        res = True
                    Case "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3", "MC1", "MC2"
                        res = True
                    Case "N01", "N02"
                        ' Note, immagini, etc
                        res = True
                    Case "CKL", "SC1", "SC2", "CR2", "CK1"
                        'Check list macchina
                        res = True
                    Case "LM2"
                        ' Limiti Macchina
                        res = True
                    Case Else
                End Select
                Return res
            End Get
        End Property

        ''' <summary>
        ''' The key is "FT" followed by three formatted parts. A null or "CRE" state becomes "ZZZ",
        ''' so DC3 with state "CRE" gives "FTDC2ZZZ", and AX1 with state "APP" and icon number 3
        ''' gives "FTAX2APP3".
        ''' </summary>
        Public Overrides ReadOnly Property IconState() As String
            Get
                'Icona : FT|TIPO DOCUMENTO|STATO|EXTRA>
                Dim icon As String = String.Empty

                Dim tmp As String = "FT{0}{1}{2}"
                Dim group As String = Me.GroupName.ToUpperInvariant
                Dim stato As String = Me.Stato
                If stato = "CRE" Or String.IsNullOrEmpty(stato) Then stato = "ZZZ"

                ' Several related groups share one icon family, e.g. DC1–DC4 all map to DC2 and
                ' DF2/DI2/DF3 map to DI2; unknown groups get "FTNILZZZ".
                Select Case group
                    Case "FT1", "FT2"
                        icon = String.Format(tmp, group, "ZZZ", String.Empty)
                    Case "FT0", "FT3"
                        icon = String.Format(tmp, "FT2", "ZZZ", String.Empty)
                    Case "S10", "S20", "S30", "S40", "S50", "S60", "CAP"
                        icon = "FTCAPZZZ"
                    Case "AS1", "AS2", "DF1", "MC2", "DOC", "XLS", "PPT", "PDF"
                        icon = String.Format(tmp, group, stato, String.Empty)
                    Case "DC1", "DC2", "DC3", "DC4"
                        icon = String.Format(tmp, "DC2", stato, String.Empty)
                    Case "MC1"
                        icon = String.Format(tmp, "MC2", stato, String.Empty)
                    Case "DF2", "DI2", "DF3"
                        icon = String.Format(tmp, "DI2", stato, String.Empty)
                    Case "AX1", "AX2"
                        icon = String.Format(tmp, "AX2", stato, AXIconNumber)
                    Case "VR1", "VR2", "SC1", "SC2", "CR2"
                        ' The VR family puts the group itself in the middle slot, e.g. SC1 with
                        ' state "APP" gives "FTVRSC1APP".
                        icon = String.Format(tmp, "VR", group, stato)
                    Case "VX1", "VX2"
                        ' The icon number is appended after the state, e.g. VX2, state "APP",
                        ' number 2 gives "FTVRVX2APP2".
                        icon = String.Format(tmp, "VR", group, stato) & AXIconNumber
                    Case "CKL", "CK1"
                        icon = String.Format(tmp, "CK2", stato, AXIconNumber)
                    Case "PIC"
                        icon = String.Format(tmp, "BMP", stato, String.Empty)
                    Case "RTF", "TXT"
                        icon = String.Format(tmp, "RTF", stato, String.Empty)
                    Case "USR", "N01", "N02", "LM2"
                        icon = "FTZZZZZZ"
                    Case Else
                        icon = "FTNILZZZ"
                End Select

                Return icon
            End Get
        End Property

        ''' <summary>
        ''' Read-only per group: some groups return a localized fixed label, S10–S50/CAP show DS,
        ''' listed item groups show the stored value, and all others (e.g. USR, LM2) show nothing.
        ''' The setter always stores into the base, even for groups whose getter hides it.
        ''' </summary>
        Public Overrides Property MoreData() As String
            Get
                Select Case GroupName
                    Case "FT1"
                        Return BaseApp.GetString("Dir. 98/37/CE")
                    Case "FT2"
                        Return BaseApp.GetString("Dir. 2006/42/CE")
                    Case "FT3"
                        Return BaseApp.GetString("Regolamento (UE) 2023/1230")
                    Case "S10", "S20", "S30", "S40", "S50", "CAP"
                        Return DS
                    Case "S60"
                        Return BaseApp.GetString("Nota: le nuove valutazioni check list si trovano ora all'interno della sezione 'Valutazioni dei rischi personalizzate'")
                    Case "AS1", "AS2", "AX1", "AX2", "VR1", "VR2", "VX1", "VX2", "CK1", "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3", "MC1", "MC2", _
                            "N01", "N02", "CKL", "SC1", "SC2", "CR2", "DOC", "XLS", "PPT", "PDF", "PIC", "RTF", "TXT", "ZZZ"
                        Return MyBase.MoreData
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As String)
                MyBase.MoreData() = value
            End Set
        End Property

        ''' <summary>
        ''' VR2 and VX2 are forced to be non-leaf nodes; every other group defers to the base.
        ''' </summary>
        Public Overrides ReadOnly Property IsLeaf As Boolean
            Get
                If IsCapitolo Then
                    Return MyBase.IsLeaf
                Else
                    Select Case GroupName
                        Case "VR2", "VX2"
                            Return False
                        Case Else
                            Return MyBase.IsLeaf
                    End Select
                End If
            End Get
        End Property

        ''' <summary>
        ''' Flags are combined with Or. SC1/SC2 lack EditItem, and CR2 only allows rename; unlisted
        ''' groups use the base set.
        ''' </summary>
        Public Overrides ReadOnly Property SupportedEditOperations() As Framework.UI.Menu.enEditMenuState
            Get
                Select Case GroupName
                    Case "S10", "S20", "S30", "S40", "S50"
                        Return Framework.UI.Menu.enEditMenuState.ManageParameters

                    Case "VR1", "VR2", "VX1", "VX2", "CK1", "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", _
                         "DI2", "DF3", "MC1", "MC2", "LM2"
                        Return Framework.UI.Menu.enEditMenuState.EditItem Or Framework.UI.Menu.enEditMenuState.DeleteEnabled Or _
                           Framework.UI.Menu.enEditMenuState.RenameEnabled Or Framework.UI.Menu.enEditMenuState.Tag Or _
                           Framework.UI.Menu.enEditMenuState.Untag

                    Case "SC1", "SC2"
                        Return Framework.UI.Menu.enEditMenuState.DeleteEnabled Or _
                           Framework.UI.Menu.enEditMenuState.RenameEnabled Or Framework.UI.Menu.enEditMenuState.Tag Or _
                           Framework.UI.Menu.enEditMenuState.Untag

                    Case "CR2"
                        Return Framework.UI.Menu.enEditMenuState.RenameEnabled

                    Case Else
                        Return MyBase.SupportedEditOperations
                End Select
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Each optional column that is missing or null becomes an empty string, so a table without
        ''' these columns still syncs. The fields are set before proGetText so the caption reflects
        ''' the new location. If the base Sync fails, nothing here is touched and False is returned.
        ''' </summary>
        Public Overrides Function Sync(ByVal row As System.Data.DataRow) As Boolean
            If MyBase.Sync(row) Then
                If row.Table.Columns.Contains("Revisione") AndAlso Not row.IsNull("Revisione") Then
                    MoreData = row("Revisione").ToString
                Else
                    MoreData = String.Empty
                End If

                If row.Table.Columns.Contains("DS") AndAlso Not row.IsNull("DS") Then
                    DS = row("DS").ToString
                Else
                    DS = String.Empty
                End If

                If row.Table.Columns.Contains("Localizzazione") AndAlso Not row.IsNull("Localizzazione") Then
                    Localizzazione = row("Localizzazione").ToString
                Else
                    Localizzazione = String.Empty
                End If

                ' Texts
                AXIconNumber = -1
                Text = proGetText()

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike the DataRow overload, this reads the four columns unconditionally, so the reader
        ''' must expose all of them. Null values become an empty string or icon number 0.
        ''' </summary>
        Public Overrides Function Sync(ByVal rdr As System.Data.Common.DbDataReader) As Boolean
            If MyBase.Sync(rdr) Then
                MoreData = BaseApp.NotNull(rdr("Revisione"), CObj(String.Empty)).ToString
                DS = BaseApp.NotNull(rdr("DS"), CObj(String.Empty)).ToString
                Localizzazione = BaseApp.NotNull(rdr("Localizzazione"), CObj(String.Empty)).ToString
                AXIconNumber = CInt(BaseApp.NotNull(rdr("AXIconNumber"), CObj(0)))

                ' Texts
                Text = proGetText()

                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Reports a change only when the base check passes and the GUIDP_Macchina value differs
        ''' between the current and original versions of the row.
        ''' </summary>
        Public Overrides Function CheckRowVersion(ByVal row As System.Data.DataRow) As Boolean
            If MyBase.CheckRowVersion(row) Then
                Return (row("GUIDP_Macchina", System.Data.DataRowVersion.Current) <> _
                    row("GUIDP_Macchina", System.Data.DataRowVersion.Original))
            Else
                Return False
            End If
        End Function
    End Class

End Namespace
