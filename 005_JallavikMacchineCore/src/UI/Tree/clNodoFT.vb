' Defines a node for ucDBTreeView that carries a code, a title, a description, a state, a lock
' flag and a GUID, and builds its caption from the code and title. Setting CI or Title pushes the
' recomputed caption into the base node's text through priUpdateText. GroupName codes classify the
' node as a chapter or a system node. DuplicateNode deep-copies a node and its subtree, either
' with fresh GUIDs or with a given root GUID while the children keep their own.
Imports System.Windows.Forms
Imports Jallavik.Framework.UI

Namespace UI.Tree

    Public Class clNodoFT

        Inherits ucDBTreeView.dbTreeNode


#Region " Delegates "


#End Region

#Region " Constructors "


#End Region

#Region " Properties "

        ''' <summary>
        ''' Setting Title or CI rebuilds the caption at once; the DS and Stato setters leave it
        ''' untouched.
        ''' </summary>
        Public Property Title() As String
            Get
                Return sTitle
            End Get
            Set(ByVal Value As String)
                sTitle = Value
                priUpdateText()

            End Set
        End Property


        Public Property CI() As String
            Get
                Return sCI
            End Get
            Set(ByVal Value As String)
                sCI = Value
                priUpdateText()
            End Set
        End Property

        Public Property DS() As String
            Get
                Return sDS
            End Get
            Set(ByVal Value As String)
                sDS = Value
            End Set
        End Property


        Public Property Stato() As String
            Get
                Return sStato
            End Get
            Set(ByVal Value As String)
                sStato = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when GroupName is one of the listed codes; any other value gives
        ''' False.
        ''' </summary>
        Public ReadOnly Property IsCapitolo() As Boolean
            Get
                Dim boCapitolo As Boolean = False

                Select Case Me.GroupName
                    Case "FT0", "FT1", "FT2", "FT3", "S10", "S20", "S30", "S40", "S50", "S60", "CAP"

                        boCapitolo = True
                    Case Else

                        boCapitolo = False
                End Select

                Return boCapitolo

            End Get
        End Property

        ''' <summary>
        ''' Shares the FT and S codes with IsCapitolo but not "CAP", so a "CAP" node counts as a
        ''' chapter without being a system node.
        ''' </summary>
        Public ReadOnly Property IsSistema() As Boolean
            Get

                Dim boSistema As Boolean = False

                Select Case Me.GroupName
                    Case "FT0", "FT1", "FT2", "FT3", "S10", "S20", "S30", "S40", "S50", "S60", "AS1", "AS2", "AX1", _
                    "AX2", "VR1", "VR2", "VX1", "VX2", "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3", _
                    "MC1", "MC2", "N01", "N02", "CKL", "SC1", "SC2", "CR2", "CK1", "LM2"

                        boSistema = True

                    Case Else
                        boSistema = False
                End Select


                Return boSistema

            End Get
        End Property


        Public Property IsLocked() As Boolean
            Get
                Return boLocked
            End Get
            Set(ByVal value As Boolean)
                boLocked = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base Text. Read through a clNodoFT reference, it is recomputed from CI and
        ''' Title on every call, while code holding the base node type reads the stored base text.
        ''' The setter stores its value unchanged.
        ''' </summary>
        Public Shadows Property Text() As String

            Get
                Dim sTMP As String

                ' For example, CI "3.1" with Title "Pompa" gives "3.1 - Pompa". An empty CI gives
                ' the Title alone, and an empty Title with a CI gives the CI alone.
                sTMP = Me.CI
                If Me.CI <> String.Empty And Me.Title <> String.Empty Then
                    sTMP = Me.CI & " - " & Me.Title
                ElseIf Me.CI = String.Empty Then
                    sTMP = Me.Title
                End If

                Return sTMP

            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Property GUID() As System.Guid
            Get
                Return gGuid
            End Get
            Set(ByVal value As System.Guid)
                gGuid = value
            End Set
        End Property

        ''' <summary>
        ''' Aggiorna testo del nodo
        ''' </summary>
        Private Sub priUpdateText()
            ' Uses the same rule as the Text getter, so the stored base text matches what Text
            ' reports.
            Dim sTMP As String
            sTMP = Me.CI
            If Me.CI <> String.Empty And Me.Title <> String.Empty Then
                sTMP = Me.CI & " - " & Me.Title
            ElseIf Me.CI = String.Empty Then
                sTMP = Me.Title
            End If

            ' Goes through the shadowed setter, which writes MyBase.Text.
            Me.Text = sTMP
        End Sub

        ''' <summary>
        ''' Returns Nothing both for a root node and for a parent of another node type, so callers
        ''' cannot tell these two cases apart.
        ''' </summary>
        Public Shadows ReadOnly Property Parent() As clNodoFT
            Get
                Dim nParent As clNodoFT = Nothing
                If Not MyBase.Parent Is Nothing Then
                    If TypeOf MyBase.Parent Is clNodoFT Then
                        nParent = MyBase.Parent
                    End If
                End If
                Return nParent
            End Get
        End Property

#End Region

#Region " Fields "

        Private sTitle As String = String.Empty
        Private sCI As String = String.Empty
        Private sDS As String = String.Empty
        Private sStato As String = String.Empty
        Private boLocked As Boolean = False
        ''' <summary>
        ''' New Guid equals Guid.Empty, so a node has no GUID until one is assigned.
        ''' </summary>
        Private gGuid As System.Guid = New System.Guid


#End Region

#Region " Eventi "


#End Region

#Region " Metodi "

        Public Function DuplicateNode() As clNodoFT
            ' Passing Guid.Empty tells priDuplicateMe to give every copied node a fresh random
            ' GUID.
            Return DuplicateNode(System.Guid.Empty)
        End Function

        Public Function DuplicateNode(ByVal gNewGuid As System.Guid) As clNodoFT
            Return priDuplicateMe(gNewGuid, Me)
        End Function

        Private Function priDuplicateMe(ByVal gNewGuid As System.Guid, _
                                       ByVal nNodoOrigine As clNodoFT) As clNodoFT

            Dim nDuplicato As New clNodoFT
            With nDuplicato
                ' With an empty gNewGuid, every node in the copy gets NewGuid. With a given GUID,
                ' only the root takes it, and each child copy reuses the GUID of the child it was
                ' copied from.
                If gNewGuid = System.Guid.Empty Then
                    .GUID = System.Guid.NewGuid
                Else
                    .GUID = gNewGuid
                End If
                ' Value and Name both mirror the GUID, so the copy can be looked up by key in its
                ' parent's Nodes.
                .Value = nDuplicato.GUID
                .Name = nDuplicato.GUID.ToString
                .BackColor = nNodoOrigine.BackColor
                .Checked = nNodoOrigine.Checked
                .CI = nNodoOrigine.CI
                .DS = nNodoOrigine.DS
                .NodeFont = nNodoOrigine.NodeFont
                .ForeColor = nNodoOrigine.ForeColor
                .GroupName = nNodoOrigine.GroupName
                .ImageIndex = nNodoOrigine.ImageIndex
                .SelectedImageIndex = nNodoOrigine.SelectedImageIndex
                .StateImageIndex = nNodoOrigine.StateImageIndex
                .Stato = nNodoOrigine.Stato
                .Tag = nNodoOrigine.Tag
                ' CI is copied before this line and Title after it, so the Title setter leaves the
                ' base text recomputed from the copied CI and Title. IsLocked is not copied, so
                ' the copy starts with IsLocked False.
                .Text = nNodoOrigine.Text
                .Title = nNodoOrigine.Title
                .ToolTipText = nNodoOrigine.ToolTipText

                If nNodoOrigine.Nodes.Count > 0 Then
                    ' Each child must be a clNodoFT, because the loop's cast throws for any other
                    ' node type.
                    For Each nChild As clNodoFT In nNodoOrigine.Nodes
                        If gNewGuid = System.Guid.Empty Then
                            .Nodes.Add(priDuplicateMe(gNewGuid, nChild))
                        Else
                            .Nodes.Add(priDuplicateMe(nChild.GUID, nChild))
                        End If
                    Next
                End If

            End With

            Return nDuplicato
        End Function

#End Region

#Region " Nested Types "

        Private Enum enTipoDocumento As Integer
            sValore

        End Enum

#End Region

    End Class

End Namespace
