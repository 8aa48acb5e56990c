Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Namespace UI.Tree

    ''' <summary>
    ''' Tree node for technical-file entries under a machine. GroupName decides whether the node is
    ''' a chapter, a system entry or a leaf, and which icon it gets.
    ''' </summary>
    <BaseNodeInfo("FascicoloTecnico", "Macchina")> _
    Public Class NodeOrderedFT
        Inherits NodeOrdered

#Region "Proprieta'"

#Region "Identity"
        ''' <summary>
        ''' Capitolo
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property IsCapitolo() As Boolean
            Get
                ' Only these groups are chapters. Every other group is a leaf through IsLeaf,
                ' including system groups such as AS1 or CKL.
                Select Case GroupName
                    Case "CAP", "FT1", "FT2", "S10", "S20", "S30", "S40", "S50", "S60" 'Fascicolo Tecnico
                        Return True

                    Case Else
                        Return False

                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property IsSistema() As Boolean

            Get
                ' FT1, FT2 and S10 to S60 are both chapters and system entries. CAP is a chapter
                ' but not a system entry.
                Select Case GroupName
                    Case "FT1", "FT2", "S10", "S20", "S30", "S40", "S50", _
                         "AS1", "AS2", "AX1", "AX2", "DC1", "DC2", "DC3", "DF1", "DF2", _
                         "DI2", "MC1", "MC2", "N01", "N02", "S60", "CKL"
                        Return True

                    Case Else
                        Return False

                End Select
            End Get
        End Property

        ''' <summary>
        ''' Gets the applicable icon.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides ReadOnly Property IconState() As String

            Get
                Dim sState As String = String.Empty

                'BUSSOLO. PER AVER SOLO 3 LIVELLI
                Dim sStatoIcona As String = Me.Stato
                ' A created or missing state uses the ZZZ images, so the image list needs no
                ' separate key for either.
                If sStatoIcona = "CRE" Or String.IsNullOrEmpty(sStatoIcona) Then
                    sStatoIcona = "ZZZ"
                End If


                ' Keys are "FT" plus a group code plus a state. For example, group DOC with Stato
                ' "CRE" gives "FTDOCZZZ". Each key must match an image key, or NodeStateIconAdv
                ' falls back to the base icon.
                Select Case GroupName
                    Case "CAP", "S10", "S20", "S30", "S40", "S50", "S60"
                        sState = "FTCAPZZZ"
                    Case "FT1", "FT2"
                        ' Chapter icons ignore the state. FT1 always gives "FTFT1ZZZ".
                        sState = String.Format("FT{0}ZZZ", GroupName)
                    Case "DOC", "XLS", "PPT", "PDF", "AS1", "AS2", "MC2", "DC2", "DF1", "DI2"
                        sState = "FT" + GroupName + sStatoIcona
                    ' DC1 and DC3 reuse the DC2 images, MC1 reuses MC2 and DF2 reuses DI2. Only
                    ' the listed prefixes need entries in the image list.
                    Case "DC3"
                        sState = "FTDC2" + sStatoIcona
                    Case "MC1"
                        sState = "FTMC2" + sStatoIcona
                    Case "DC1"
                        sState = "FTDC2" + sStatoIcona
                    Case "DF2"
                        sState = "FTDI2" + sStatoIcona
                    Case "AX1", "AX2"
                        ' AX and CKL keys end with the icon number. With the default
                        ' proAXIconNumber this gives, for example, "FTAX2ZZZ0".
                        sState = "FTAX2" + sStatoIcona + CStr(Me.proAXIconNumber)
                    Case "CKL"
                        sState = "FTCK2" + sStatoIcona + CStr(Me.proAXIconNumber)
                    Case "PIC"
                        sState = "FTBMP" + sStatoIcona
                    Case "RTF", "TXT"
                        sState = "FTRTF" + sStatoIcona
                    Case "USR", "N01", "N02"
                        sState = "FTZZZZZZ"
                    Case Else
                        ' Any unlisted group, including a new one, shows the FTNILZZZ icon.
                        sState = "FTNILZZZ"
                End Select
                Return sState
            End Get
        End Property

        ''' <summary>
        ''' Property which returns the MoreData.
        ''' </summary>
        ''' <value></value>
        ''' <returns>If the element is fictitious or user empty, then return string.Empty;
        ''' otherwise returns MyBase.MoreData.</returns>
        ''' <remarks></remarks>
        Public Overrides Property MoreData() As String
            Get
                ' The revision is exposed only for document-type groups. Chapters, system groups
                ' outside this list, USR, N01 and N02 return empty even after a value was set,
                ' because the setter always stores.
                Select Case GroupName
                    Case "DOC", "XLS", "PPT", "PDF", "AS1", "AS2", _
                         "MC1", "MC2", "DC1", "DC2", "DC3", _
                         "DF1", "DI2", "DF2", "AX1", "AX2", _
                         "PIC", "RTF", "TXT", "ZZZ", "CKL"
                        Return MyBase.MoreData
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal Value As String)
                MyBase.MoreData = Value
            End Set
        End Property

        ''' <summary>
        ''' This depends only on IsCapitolo, so adding a group to the chapter list also turns it
        ''' into a non-leaf.
        ''' </summary>
        Public Overrides ReadOnly Property IsLeaf() As Boolean
            Get
                Return Not Me.IsCapitolo
            End Get
        End Property

        Public Overridable Property Localizzazione() As String
            Get
                Return sLocalizzazione
            End Get
            Set(ByVal Value As String)
                sLocalizzazione = Value
            End Set
        End Property
#End Region

#Region "Contextual Info"


#End Region

#End Region

        Private sLocalizzazione As String

#Region "Data properties"

        Private iAXIconNumber As Integer = -1

        ''' <summary>
        ''' -1 marks the field as unset and the getter turns it into 0. So this returns 0 unless a
        ''' derived class overrides the property.
        ''' </summary>
        Protected Overridable ReadOnly Property proAXIconNumber() As Integer
            Get
                If iAXIconNumber = -1 Then
                    iAXIconNumber = 0
                End If
                Return iAXIconNumber
            End Get
        End Property

#End Region

        Protected Overrides Function proGetText() As String
            Dim sText As String
            sText = MyBase.proGetText()
            ' The location is appended only to leaves. Base text "Manuale" with location "A1"
            ' gives "Manuale (A1)".
            If Not String.IsNullOrEmpty(Me.Localizzazione) AndAlso Me.IsLeaf Then
                sText += " (" + Me.Localizzazione + ")"
            End If
            Return sText
        End Function

        Public Overrides Function CheckRowVersion(ByVal row As System.Data.DataRow) As Boolean
            ' When the base check fails, the function ends without a Return and yields False.
            If MyBase.CheckRowVersion(row) Then
                ' A node, just like a DataTable, Folder or other data-related class has a Current
                ' and an Original version, of which the Current always contain the latest version of
                ' the related DataRow.
                ' The code returns True if the node has been updated with respect to its DataRow and 
                ' this function is meant for synchronisation purposes.
                Return row("GUIDP_Macchina", DataRowVersion.Current) <> row("GUIDP_Macchina", DataRowVersion.Original)
            End If
        End Function

        Public Overloads Overrides Function Sync(ByVal row As System.Data.DataRow) As Boolean
            ' The row overload accepts a table without a Localizzazione column. The reader
            ' overload reads Revisione and Localizzazione unconditionally, so both columns must be
            ' in the result.
            Me.MoreData = row("Revisione").ToString()
            If row.Table.Columns.Contains("Localizzazione") AndAlso Not row.IsNull("Localizzazione") Then
                Me.Localizzazione = row("Localizzazione").ToString
            Else
                Me.Localizzazione = String.Empty
            End If
            Return MyBase.Sync(row)
        End Function

        Public Overloads Overrides Function Sync(ByVal rdr As System.Data.Common.DbDataReader) As Boolean
            Me.MoreData = BaseApp.NotNull(Of Object)(rdr("Revisione"), String.Empty).ToString
            Me.Localizzazione = BaseApp.NotNull(Of Object)(rdr("Localizzazione"), String.Empty).ToString
            Return MyBase.Sync(rdr)
        End Function

#Region "Costructor and Destructor"

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeOrderedFT"/>.
        ''' </summary>
        ''' <param name="sci">CI.</param>
        ''' <param name="stitolo">Titolo.</param>
        ''' <param name="inodosx">IdNodoSx.</param>
        ''' <param name="inododx">IdNodoDx.</param>
        ''' <param name="stipo">Tipo.</param>
        ''' <param name="gguid">GUID.</param>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New(ByVal sci As String, ByVal stitolo As String, ByVal inodosx As Integer, ByVal inododx As Integer, ByVal stipo As String, ByVal gguid As Guid)
            MyBase.New(sci, stitolo, inodosx, inododx, stipo, gguid)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeOrderedFT"/>.
        ''' </summary>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeOrderedFT"/>.
        ''' </summary>
        ''' <param name="row">DataRow from Server.</param>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New(ByVal row As DataRow)
            MyBase.New(row)
            ' Stato is a required column. Because of that, IconState reflects the stored state
            ' from construction on.
            Me.Stato = row("Stato").ToString
            Me.MoreData = row("Revisione").ToString
            If row.Table.Columns.Contains("Localizzazione") AndAlso Not row.IsNull("Localizzazione") Then
                Me.Localizzazione = row("Localizzazione").ToString
            Else
                Me.Localizzazione = String.Empty
            End If
            ' Text is rebuilt only when a location exists. Without one, proGetText would add
            ' nothing to the base text.
            If Not String.IsNullOrEmpty(Me.Localizzazione) Then
                Me.Text = Me.proGetText()
            End If
        End Sub

        ''' <summary>
        ''' Initializes a new instance of class <see cref="NodeOrderedFT"/>.
        ''' </summary>
        ''' <param name="rdr">DataReader from Server.</param>
        ''' <remarks>
        ''' Notes to callers.
        ''' </remarks>
        Public Sub New(ByVal rdr As System.Data.Common.DbDataReader)
            MyBase.New(rdr)
            Me.Stato = rdr("Stato").ToString
            Me.MoreData = BaseApp.NotNull(Of Object)(rdr("Revisione"), String.Empty).ToString
            Me.Localizzazione = BaseApp.NotNull(Of Object)(rdr("Localizzazione"), String.Empty).ToString
            ' Same rule as the DataRow constructor. The reader must also supply Stato, Revisione
            ' and Localizzazione.
            If Not String.IsNullOrEmpty(Me.Localizzazione) Then
                Me.Text = Me.proGetText()
            End If
        End Sub

#End Region


    End Class


End Namespace
