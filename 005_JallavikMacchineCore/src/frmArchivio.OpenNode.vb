' Turns a selected archive-tree node into arguments for opening a form and sends them on, either
' to a list form filtered by a condition string or to a single-document form keyed by a GUID.
' proOpenNode picks the argument type from the node's runtime class. For technical-file nodes it
' first finds the machine at the root of the node's ordered tree model through
' proGetFTNodeMacchina, then asks proGetFTNodeArguments, which calls proGetTipoDichiarazione to
' choose a declaration type. When the user may not fully operate on a node, list forms get their
' admin flags forced to False before opening. The image-list properties fill their backing fields
' on first use, a blob handler loads missing fraBLOB rows on demand, and the load handler binds
' the tree and subscribes to user configuration changes.
#Region " Imports "

Imports System.Windows
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Icons.Enums
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Framework.[Object]
Imports System.Text

#End Region

Partial Public Class frmArchivio
    Inherits DockContent
    Implements ISupportContextMenuClickAndOpening, ISupportsEdit, IWinManagerHelper, IFactoryConsumer

#Region " Fields "

#End Region

#Region " IWinManagerHelper "

#Region " Methods "

#Region " Protected "

    ''' <summary>
    ''' The result starts as True and changes only when a form is actually dispatched, so a Nothing
    ''' node, an unmatched node class or a technical-file node with no arguments all return True;
    ''' False comes only from a failed open call.
    ''' </summary>
    Protected Overridable Function proOpenNode(ByVal nNode As Core.UI.Tree.BaseNode, ByVal nNodeAdv As Aga.Controls.Tree.TreeNodeAdv) As Boolean
        Dim bIsOpened As Boolean

        bIsOpened = True

        ' When only the tree-control node is passed, the data node is taken from its Tag; a Tag of
        ' any other type makes DirectCast throw.
        If nNode Is Nothing AndAlso nNodeAdv IsNot Nothing Then
            nNode = DirectCast(nNodeAdv.Tag, Core.UI.Tree.BaseNode)
        End If

        If nNode IsNot Nothing Then
            Dim ofeArgs As OpenFormEventArgs = Nothing

            ' The TypeOf checks run in order and the first match wins, so a node class deriving
            ' from more than one of these classes takes the earliest branch.
            If TypeOf nNode Is NodeAzienda Then
                ' The MC text is formatted with String.Empty, so its placeholder is simply
                ' dropped, giving "Tutti i progetti dell'azienda ". Every ICON32 entry in this
                ' file is flagged through ExcludeParameter right after the arguments are built.
                ofeArgs = New OpenManFormEventArgs("Azienda", "Progetto", New Dictionary(Of String, Object) From {{"GUIDP", nNode.GUID}, {enDefaultParameters.WinDocTitle.ToString(), Framework.App.BaseApp.GetStringFormat("Gestione progetti di {0}", nNode.Text)}, {enDefaultParameters.MC.ToString(), Framework.App.BaseApp.GetStringFormat("Tutti i progetti dell'azienda {0}", String.Empty)}, {enDefaultParameters.SE.ToString(), nNode.Text}, {"ORDER", " CI ASC "}, {"ICON32", LargeImageList.Images("PrZZZ")}})
                ofeArgs.ExcludeParameter("ICON32") = True
            ElseIf TypeOf nNode Is NodeProgetto Then
                ofeArgs = New OpenManFormEventArgs("Progetto", "Macchina", New Dictionary(Of String, Object) From {{"GUIDP", nNode.GUID}, {enDefaultParameters.WinDocTitle.ToString(), Framework.App.BaseApp.GetStringFormat("Gestione macchine in {0}", nNode.Text)}, {enDefaultParameters.MC.ToString(), Framework.App.BaseApp.GetStringFormat("Tutte le macchine del progetto {0}", String.Empty)}, {enDefaultParameters.SE.ToString(), nNode.Text}, {"ORDER", " CI ASC "}, {"ICON32", LargeImageList.Images("Ma0ZZZ")}})
                ofeArgs.ExcludeParameter("ICON32") = True
            ElseIf TypeOf nNode Is NodeMacchina Then
                ' This document name starts with "HOME2.MACCHINA.", so the check further down
                ' routes it to OnExecuteUICommand instead of FormManager.
                ofeArgs = New OpenDocFormEventArgs("HOME2.MACCHINA.0", nNode.GUID)
            ElseIf TypeOf nNode Is NodeComponenti Then
                Dim nNodeComponenti As NodeComponenti = DirectCast(nNode, NodeComponenti)
                ' The machine list is filtered by GUIDP_Macchina equal to this node's own GUID,
                ' while GUIDP is the GUID of the owning project, and the titles use the parent
                ' node's text.
                Dim sCondition As String = String.Format(" GUIDP_Macchina = '{0}' AND flLinea = False ", nNode.GUID)

                ofeArgs = New OpenManFormEventArgs("Progetto", "Macchina", sCondition, New Dictionary(Of String, Object) From {{"GUIDP", nNodeComponenti.Progetto.GUID}, {enDefaultParameters.WinDocTitle.ToString(), Framework.App.BaseApp.GetStringFormat("Gestione componenti linea {0}", nNodeComponenti.Parent.Text)}, {enDefaultParameters.MC.ToString(), Framework.App.BaseApp.GetStringFormat("Tutti i componenti della linea {0}", String.Empty)}, {enDefaultParameters.SE.ToString(), nNodeComponenti.Parent.Text}, {"ORDER", " CI ASC "}, {"ICON32", LargeImageList.Images("Ma2ZZZ")}})
                ofeArgs.ExcludeParameter("ICON32") = True
            ElseIf TypeOf nNode Is NodeOrderedFT Then
                'FASCICOLO TECNICO
                Dim nNodeRootMacchina As NodeMacchina = proGetFTNodeMacchina(nNode)

                ' Specific arguments are tried first. If there are none, the root machine's
                ' FascicoloTecnico document opens with SelectNode set to this node's GUID. If
                ' there is no root machine either, nothing opens and the method still returns
                ' True.
                ofeArgs = proGetFTNodeArguments(DirectCast(nNode, NodeOrderedFT), nNodeRootMacchina)

                If ofeArgs Is Nothing Then
                    If nNodeRootMacchina IsNot Nothing Then
                        ofeArgs = New OpenDocFormEventArgs("FascicoloTecnico", nNodeRootMacchina.GUID, New Dictionary(Of String, Object) From {{enDefaultParameters.SelectNode.ToString(), nNode.GUID}})
                    End If
                End If
            ElseIf TypeOf nNode Is NodeNormaGruppo Then
                ' The category comes from the node Tag, trimmed; a Tag of Nothing gives an empty
                ' category, which widens the filters below.
                Dim sCategoria As String = If(nNode.Tag Is Nothing, String.Empty, nNode.Tag.ToString().Trim())

                If nNode.GroupName = "CheckListGruppo" Then
                    ' Check-list groups always filter on Tipo 'CKL' and are narrowed by
                    ' TipoCheckList only when a category is present.
                    Dim sCondition As String = If(String.IsNullOrEmpty(sCategoria), " Tipo = 'CKL' ", String.Format(" Tipo = 'CKL' AND TipoCheckList = '{0}' ", sCategoria))

                    ofeArgs = New OpenManFormEventArgs("Norma", String.Empty, sCondition, New Dictionary(Of String, Object) From {{enDefaultParameters.WinDocTitle.ToString(), Framework.App.BaseApp.GetStringFormat("Gestione {0}", nNode.Text)}, {enDefaultParameters.MC.ToString(), nNode.Text}, {"ORDER", " CI ASC "}, {"ICON32", LargeImageList.Images("NorCKLZZZ")}})
                    ofeArgs.ExcludeParameter("ICON32") = True
                Else
                    ' Example: with category "ABC" the filter becomes " (Tipo = 'ABC') AND ((SYS
                    ' IS null) OR (SYS = 0)) " and the icon key "NorABCZZZ". With no category,
                    ' every non-CKL type is listed under key "NorTEZZZZ".
                    Dim sCondition As String = If(String.IsNullOrEmpty(sCategoria), " (Tipo <> 'CKL') AND ((SYS IS null) OR (SYS = 0)) ", String.Format(" (Tipo = '{0}') AND ((SYS IS null) OR (SYS = 0)) ", sCategoria))
                    Dim sIconKey As String = If(String.IsNullOrEmpty(sCategoria), "NorTEZZZZ", String.Format("Nor{0}ZZZ", sCategoria))

                    ofeArgs = New OpenManFormEventArgs("Norma", String.Empty, sCondition, New Dictionary(Of String, Object) From {{enDefaultParameters.WinDocTitle.ToString(), Framework.App.BaseApp.GetStringFormat("Gestione {0}", nNode.Text)}, {enDefaultParameters.MC.ToString(), nNode.Text}, {"ORDER", " Tipo ASC, CI ASC "}, {"ICON32", LargeImageList.Images(sIconKey)}})
                    ofeArgs.ExcludeParameter("ICON32") = True
                End If
            ElseIf TypeOf nNode Is NodeNorma Then
                ofeArgs = New OpenDocFormEventArgs("Norma", nNode.GUID)
            End If

            If ofeArgs IsNot Nothing Then
                If nNodeAdv IsNot Nothing Then
                    ' The tree-control node travels with the arguments under the Node key and is
                    ' excluded like the icons; a null nNodeAdv simply skips this.
                    ofeArgs.Parameters.Add(enDefaultParameters.Node.ToString(), nNodeAdv)
                    ofeArgs.ExcludeParameter(enDefaultParameters.Node.ToString()) = True
                End If

                'Gestione dei permessi.
                If TypeOf ofeArgs Is OpenManFormEventArgs AndAlso (nNode.UserAllowedOperation = Core.UI.Tree.BaseNode.UserAllowedOperationEnum.Deny Or nNode.UserAllowedOperation = Core.UI.Tree.BaseNode.UserAllowedOperationEnum.PartiallyDeny) Then
                    If Not ofeArgs.Parameters.ContainsKey("ADMIN.CLO") Then ofeArgs.Parameters.Add("ADMIN.CLO", False)
                    If Not ofeArgs.Parameters.ContainsKey("ADMIN.DEL") Then ofeArgs.Parameters.Add("ADMIN.DEL", False)
                    If Not ofeArgs.Parameters.ContainsKey("ADMIN.NEW") Then ofeArgs.Parameters.Add("ADMIN.NEW", False)
                    If Not ofeArgs.Parameters.ContainsKey("ADMIN.MOV") Then ofeArgs.Parameters.Add("ADMIN.MOV", False)
                End If

                ' Both "HOME2.MACCHINA.0" from machine nodes and "HOME2.MACCHINA.1" from N01/N02
                ' nodes take this path, passing the object name and the document GUID to
                ' OnExecuteUICommand.
                If ofeArgs.Object.StartsWith("HOME2.MACCHINA.") AndAlso TypeOf ofeArgs Is OpenDocFormEventArgs Then
                    bIsOpened = OnExecuteUICommand(ofeArgs, ofeArgs.Object, DirectCast(ofeArgs, OpenDocFormEventArgs).ObjectGUID)
                Else
                    bIsOpened = FormManager.Current.Open(ofeArgs)
                End If
            End If
        End If

        Return bIsOpened
    End Function

    ''' <summary>
    ''' Chapter nodes (IsCapitolo) produce a list of the root machine's technical-file documents,
    ''' chosen by GroupName. Other nodes produce one document form, also chosen by GroupName.
    ''' Nothing is returned for a chapter without a root machine, an unmatched group, or N01/N02
    ''' without a root machine.
    ''' </summary>
    Protected Overridable Function proGetFTNodeArguments(ByRef nNodeFT As NodeOrderedFT, ByRef nNodeRootMacchina As NodeMacchina) As OpenFormEventArgs
        Dim ofeArgs As OpenFormEventArgs = Nothing
        Dim sTipoFT As String = nNodeFT.GroupName

        If nNodeFT.IsCapitolo Then
            If nNodeRootMacchina IsNot Nothing Then
                Dim sbCondition As StringBuilder = Nothing
                Dim dctParameters As Dictionary(Of String, Object) = Nothing
                ' The machine's selected marking list drives the S10 and S50 template choice and
                ' the S20 declaration type.
                Dim lisMarcatura As List(Of String) = nNodeRootMacchina.GetSelectedProcessoMarcatura()

                Select Case sTipoFT
                    Case "S10"
                        'se è candidata o marcata CE mostrare templates di VR2 invece che VR1
                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'AS1' ) OR ( Tipo = 'AS2' ) OR ( Tipo = 'VR1' ) OR ( Tipo = 'VR2' ) ) ")

                        ' The list keeps the same filter and icon either way; only the default
                        ' Tipo switches to VR2 when the marking list contains "VR2".
                        If lisMarcatura IsNot Nothing AndAlso lisMarcatura.Count > 0 AndAlso lisMarcatura.Contains("VR2") Then dctParameters = New Dictionary(Of String, Object) From {{"Tipo", "VR2"}, {"ICON32", LargeImageList.Images("FTAS2ZZZ")}} Else dctParameters = New Dictionary(Of String, Object) From {{"Tipo", "VR1"}, {"ICON32", LargeImageList.Images("FTAS2ZZZ")}}
                    Case "S20"
                        Dim guidNorma As Guid

                        guidNorma = nNodeRootMacchina.GUIDDirettiva

                        ' The declaration type comes from the marking list when it has entries;
                        ' otherwise it comes from the root machine's directive GUID, and that
                        ' falls back to the global one if empty.
                        Dim sCurrentTipoDichiarazione As String = proGetTipoDichiarazione(lisMarcatura, guidNorma)

                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'DC1' ) OR ( Tipo = 'DC2' ) OR ( Tipo = 'DC3' ) OR ( Tipo = 'DC4' ) OR ( Tipo = 'DF1' ) OR ( Tipo = 'DF2' ) OR ( Tipo = 'DI2' ) OR ( Tipo = 'DF3' ) ) ")
                        dctParameters = New Dictionary(Of String, Object) From {{"ICON32", LargeImageList.Images("FTDC2ZZZ")}, {"Tipo", sCurrentTipoDichiarazione}, {"GUID_Norma", guidNorma}}
                    Case "S30"
                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'AS1' ) OR ( Tipo = 'AS2' ) OR ( Tipo = 'VR1' ) OR ( Tipo = 'VR2' ) ) ")
                        dctParameters = New Dictionary(Of String, Object) From {{"ICON32", LargeImageList.Images("FTVRVR2ZZZ")}, {"Tipo", "VR2"}}
                    Case "S40"
                        Dim isMC1 As Boolean

                        ' MC1 is chosen by comparing the application-wide "Direttiva" GUID, not
                        ' the root machine's own directive, with the GUID registered under
                        ' "98/37/CE"; any other value gives MC2.
                        isMC1 = Framework.App.BaseApp.Current.GlobalGUID("Direttiva") = Framework.App.BaseApp.Current.GlobalGUID("98/37/CE")
                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'MC1' ) OR ( Tipo = 'MC2' ) ) ")
                        dctParameters = New Dictionary(Of String, Object) From {{"ICON32", LargeImageList.Images("FTMC2ZZZ")}, {"Tipo", If(isMC1, "MC1", "MC2")}}
                    Case "S50"
                        'se è candidata o marcata CE mostrare templates di VR2 invece che VR1
                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'AX1' ) OR ( Tipo = 'AX2' ) OR ( Tipo = 'VX1' ) OR ( Tipo = 'VX2' ) OR ( Tipo = 'CK1' ) ) ")

                        ' Besides Tipo, the marking decides TipoParent: "FT2;S50;SC" for VX2 and
                        ' "FT2;S50;SC1" for VX1.
                        If lisMarcatura IsNot Nothing AndAlso lisMarcatura.Count > 0 AndAlso lisMarcatura.Contains("VR2") Then dctParameters = New Dictionary(Of String, Object) From {{"Tipo", "VX2"}, {"ICON32", LargeImageList.Images("FTAX2ZZZ0")}, {"TipoParent", "FT2;S50;SC"}} Else dctParameters = New Dictionary(Of String, Object) From {{"Tipo", "VX1"}, {"ICON32", LargeImageList.Images("FTAX2ZZZ0")}, {"TipoParent", "FT2;S50;SC1"}}
                    Case "S60"
                        sbCondition = New StringBuilder(" ( Stato <> 'HID' )  AND ( ( Tipo = 'CK1' ) OR ( Tipo = 'CKL' ) ) ")

                        ' Keeps only rows whose NodoSX and NodoDX lie strictly inside this
                        ' chapter's own pair; for a chapter with 10 and 25, rows with NodoSX 12
                        ' and NodoDX 13 pass, while 30 and 31 do not.
                        sbCondition.AppendFormat(" AND ( NodoSX > {0} and NodoDX < {1} )", nNodeFT.NodoSX, nNodeFT.NodoDX)

                        dctParameters = New Dictionary(Of String, Object) From {{"ICON32", LargeImageList.Images("FTCK2ZZZ0")}, {"Tipo", "CK1"}, {"ADMIN.NEW", False}}
                End Select

                ' A chapter group matching no case leaves the dictionary Nothing, so Nothing is
                ' returned and proOpenNode falls back to the FascicoloTecnico document.
                If dctParameters IsNot Nothing Then
                    ' Example: chapter "Dichiarazioni" under machine "M1" gives the window title
                    ' "Dichiarazioni (M1)".
                    Dim sText As String = String.Format("{0} ({1})", nNodeFT.Text, nNodeRootMacchina.Text)

                    dctParameters.Add("GUIDP", nNodeRootMacchina.GUID)
                    dctParameters.Add(enDefaultParameters.WinDocTitle.ToString(), sText)
                    dctParameters.Add(enDefaultParameters.MC.ToString(), nNodeFT.Text)
                    dctParameters.Add(enDefaultParameters.SE.ToString(), nNodeRootMacchina.Text)
                    ' Dictionary.Add throws on a duplicate key, so the dictionaries built in the
                    ' cases above must not already hold GUIDP, ORDER or the WinDocTitle, MC and SE keys.
                    dctParameters.Add("ORDER", " NodoSX ASC, CI ASC ")

                    ofeArgs = New OpenManFormEventArgs("Macchina", "FascicoloTecnico", If(sbCondition Is Nothing, String.Empty, sbCondition.ToString()), dctParameters)
                    ofeArgs.ExcludeParameter("ICON32") = True
                End If
            End If
        Else
            Select Case sTipoFT
                Case "VR1", "VX1", "CK1"
                    ofeArgs = New OpenDocFormEventArgs("DOCFTVR.VR1", nNodeFT.GUID)
                Case "CR2"
                    Dim guidVR2 As Guid

                    ' A CR2 node opens the same VR1 document form; when the data factory returns a
                    ' linked VR2 GUID, it is passed as VR2.GUID, and Guid.Empty means no link, so
                    ' no extra parameter is sent.
                    guidVR2 = App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetVR2FromCR2(nNodeFT.GUID)

                    If guidVR2 <> Guid.Empty Then ofeArgs = New OpenDocFormEventArgs("DOCFTVR.VR1", nNodeFT.GUID, New Dictionary(Of String, Object) From {{"VR2.GUID", guidVR2}}) Else ofeArgs = New OpenDocFormEventArgs("DOCFTVR.VR1", nNodeFT.GUID)
                Case "VR2", "VX2"
                    Dim guidCR2 As Guid

                    ' The linked CR2 GUID is passed under the key "VR1.GUID", and it is left out
                    ' when the lookup returns Guid.Empty.
                    guidCR2 = App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetCR2FromVR2(nNodeFT.GUID)

                    If guidCR2 <> Guid.Empty Then ofeArgs = New OpenDocFormEventArgs("DOCFTVR.VR2", nNodeFT.GUID, New Dictionary(Of String, Object) From {{"VR1.GUID", guidCR2}}) Else ofeArgs = New OpenDocFormEventArgs("DOCFTVR.VR2", nNodeFT.GUID)
                Case "DC1", "DC2", "DC3", "DC4"
                    ' The form name carries the group as suffix, for example "DC3" opens
                    ' "DOCFTDC.DC3"; the DF group below follows the same pattern.
                    ofeArgs = New OpenDocFormEventArgs(String.Format("DOCFTDC.{0}", sTipoFT), nNodeFT.GUID)
                Case "DF1", "DF2", "DI2", "DF3"
                    ofeArgs = New OpenDocFormEventArgs(String.Format("DOCFTDF.{0}", sTipoFT), nNodeFT.GUID)
                Case "MC1", "MC2"
                    ofeArgs = New OpenDocFormEventArgs("DOCFTMC", nNodeFT.GUID)
                Case "LM2"
                    ofeArgs = New OpenDocFormEventArgs("DOCFTLM", nNodeFT.GUID)
                Case "AS1", "AS2"
                    ofeArgs = New OpenDocFormEventArgs("DOCFTAS", nNodeFT.GUID)
                Case "N01", "N02"
                    ' These nodes open the root machine's document rather than their own, and
                    ' proOpenNode's prefix check sends it through OnExecuteUICommand.
                    If nNodeRootMacchina IsNot Nothing Then ofeArgs = New OpenDocFormEventArgs("HOME2.MACCHINA.1", nNodeRootMacchina.GUID)
            End Select
        End If

        Return ofeArgs
    End Function

    ''' <summary>
    ''' The machine is found only when the node's model is a BaseOrderedTreeModel whose Root is a
    ''' NodeMacchina; the parent chain is not walked. The node must not be Nothing, which
    ''' proOpenNode ensures before calling.
    ''' </summary>
    Protected Overridable Function proGetFTNodeMacchina(ByRef nNode As Core.UI.Tree.BaseNode) As NodeMacchina
        Dim nParentMacchina As NodeMacchina = Nothing

        'ricerco macchina
        If TypeOf nNode.Model Is BaseOrderedTreeModel Then
            With DirectCast(nNode.Model, BaseOrderedTreeModel)
                If TypeOf .Root Is NodeMacchina Then nParentMacchina = DirectCast(.Root, NodeMacchina)
            End With
        End If

        Return nParentMacchina
    End Function

    ''' <summary>
    ''' Uses the application-wide "Direttiva" GUID as the directive.
    ''' </summary>
    Protected Overridable Function proGetTipoDichiarazione(ByVal lisSelectedSchemaFT As List(Of String)) As String
        Return proGetTipoDichiarazione(lisSelectedSchemaFT, Framework.App.BaseApp.Current.GlobalGUID("Direttiva"))
    End Function

    Protected Overridable Function proGetTipoDichiarazione(ByVal lisSelectedSchemaFT As List(Of String), ByVal gGUIDDirettiva As Guid) As String
        ' DC3 is the default. A non-empty list is checked in the fixed order DF3, DF2, DF1, FT3,
        ' FT2, FT1, and the first hit decides: {"FT1","DF2"} gives DF2. A non-empty list with none
        ' of these keeps DC3 and ignores the directive.
        Dim sTipoDichiarazione As String = "DC3"

        If lisSelectedSchemaFT IsNot Nothing AndAlso lisSelectedSchemaFT.Count > 0 Then
            If lisSelectedSchemaFT.Contains("DF3") Then
                sTipoDichiarazione = "DF3"
            ElseIf lisSelectedSchemaFT.Contains("DF2") Then
                sTipoDichiarazione = "DF2"
            ElseIf lisSelectedSchemaFT.Contains("DF1") Then
                sTipoDichiarazione = "DF1"
            ElseIf lisSelectedSchemaFT.Contains("FT3") Then
                sTipoDichiarazione = "DC4"
            ElseIf lisSelectedSchemaFT.Contains("FT2") Then
                sTipoDichiarazione = "DC3"
            ElseIf lisSelectedSchemaFT.Contains("FT1") Then
                sTipoDichiarazione = "DC1"
            End If
        Else
            ' With no marking, the directive decides; an empty GUID is replaced by the global one,
            ' and any GUID not matched below yields DC3.
            If gGUIDDirettiva = Guid.Empty Then gGUIDDirettiva = Framework.App.BaseApp.Current.GlobalGUID("Direttiva")

            Select Case gGUIDDirettiva
                'LEGACY
                Case Framework.App.BaseApp.Current.GlobalGUID("98/37/CE")
                    sTipoDichiarazione = "DC1"
                Case Framework.App.BaseApp.Current.GlobalGUID("2006/42/CE"), Framework.App.BaseApp.Current.GlobalGUID("2006/42/EC")
                    sTipoDichiarazione = "DC3"
                    'CURRENT
                Case Framework.App.BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230"), Framework.App.BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230")
                    sTipoDichiarazione = "DC4"
                Case Else
                    sTipoDichiarazione = "DC3"
            End Select
        End If

        Return sTipoDichiarazione
    End Function

#End Region

#End Region

#End Region

#Region " Properties "

#Region " Private "

#End Region

#Region " Protected "

    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property SmallImageList() As ImageList
        Get
            ' The 16x16 library is fetched once and cached in il16, so later reads return the same
            ' instance.
            If Me.il16 Is Nothing Then Me.il16 = absIconManager.Current.Library(enIconSize.Size16x16)
            Return Me.il16
        End Get
    End Property

    <ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property LargeImageList() As ImageList
        Get
            ' Same lazy caching for the 32x32 library used for every ICON32 entry;
            ' ImageList.Images by key returns Nothing for a key it does not hold.
            If Me.il32 Is Nothing Then Me.il32 = absIconManager.Current.Library(enIconSize.Size32x32)
            Return Me.il32
        End Get
    End Property

#End Region

#End Region

#Region " Events Handlers "

    ''' <summary> Carica via sp le immagini dei blobs non "lite" contenuti nella tabella data.BLOB. Quando viene assegnata alla proprietà "Value" di tipoPictureBox l'id di un'immagine presente in data.BLOB, il controllo (confdlgdos.dll - fraBLOB.OnValueChanged) verifica se l'imamgine è già presente nella tabella e, se non lo è, la carica tramite il dbread "FillBlob" (data.DataSet.dll - frameworkdb.prc). Questo comportamento è ottenuto agganciandoif arrivo dell'evento pic_LoadingBlob </summary>
    Private Sub tipProvider_LoadingBlob(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of System.Guid))
        ' A blob whose row is already in fraBLOB is left alone and reported as available.
        ' Rows.Find needs a primary key on the table, and any exception here lands in the catch.
        Try
            If Not ConsumerDataSource.Tables("fraBLOB").Rows.Find(e.Value) Is Nothing Then
                e.Cancel = False
                Exit Sub
            End If

            ' The factory is built on first need and reused by later loads.
            If factory Is Nothing Then factory = New DataObjectFactory(FactoryConfiguration, FactoryDataPath)
            Using cmd As DataObjectCommand = New DataObjectCommand("FillBlob", e.Value, _
             New String() {"fraBLOB"})
                Dim dob As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)

                dob = factory.Create(Of DataSet)("fraBLOB", True, False)
                ' The command is set to the "LITE" configuration and ClearBeforeFill is False, so
                ' the fill adds to the shared ConsumerDataSource rather than replacing what
                ' earlier loads put there.
                cmd.LoadParameters.Configuration("Lite") = "LITE"
                cmd.LoadParameters.ClearBeforeFill = False
                cmd.KeyType = enKeyType.Unknown

                dob.Fill(Me.ConsumerDataSource, cmd)
            End Using
            ' Cancel False reports success to the raiser; any exception instead sets Cancel True
            ' and is logged, so the failure is not rethrown to the caller.
            e.Cancel = False
        Catch ex As Exception
            e.Cancel = True
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub frmArchivio_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The tree control is bound to the form's model before InitializeReload runs.
        Me.tvStruttura.Model = Me.model

        Me.InitializeReload()

        'An applicazione runtime context/configuration change.
        AddHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration
    End Sub

#End Region

End Class
