' Declares shared contracts and constants. A converter interface turns RTF, images or raw bytes
' into HTML or plain text. A tree-model event helper raises cancelable data-loading, data-syncing
' and check-state events and passes node changes on to an Aga tree, using the generic delegates
' declared beside it. Enumerations cover file-sharing protocols, profiles and login types, UI
' action and tip levels, and numbering styles. Delegates carry user-manager events, and a further
' interface governs tool-window editing controls. None of these members has a body; implementers
' supply all behavior.
Imports Jallavik.Framework
Imports System.Drawing
Imports Itenso.Rtf.Converter.Html
Imports Itenso.Rtf.Converter.Image
Imports Itenso.Rtf.Converter.Text
Imports Itenso.Rtf.Interpreter
Imports Itenso.Rtf.Parser
Imports Itenso.Rtf.Support
Imports System.ComponentModel

Namespace Export

#Region " IRtfToSimpleHtmlConverter "

    ''' <summary>
    ''' RTF input has three outputs: full HTML, a simplified HTML form and plain text. Images and
    ''' byte arrays have only the simplified HTML path.
    ''' </summary>
    Public Interface IRtfToSimpleHtmlConverter

#Region " Methods "

        Function HTMLFromRTF(ByVal sRTF As String) As String

        Function SimpleHTMLFromRTF(ByVal sRTF As String) As String

        Function SimpleHTMLFromImage(ByVal imaPicture As Image) As String

        Function SimpleHTMLFromByte(ByVal byOrigine() As Byte) As String

        Function PlainTextFromRTF(ByVal sRTF As String) As String

#End Region

    End Interface

#End Region

End Namespace

Namespace UI

    Namespace Tree.Events

        Public Interface ITreeModelEventHelper

#Region " Methods "

            ''' <summary>
            ''' Two ProcessChildren overloads: this one is keyed by an Aga TreePath; the next takes
            ''' a parent node and a caller-supplied delegate.
            ''' </summary>
            Function ProcessChildren(ByVal tPath As Aga.Controls.Tree.TreePath) As System.Collections.IEnumerable

            Function ProcessChildren(ByVal nParent As BaseNode, ByVal delEvent As System.Delegate) As System.Collections.IEnumerable

            ''' <summary>
            ''' Loading returns a DbDataReader, while syncing returns an array of DataRow, so the
            ''' two steps hand back data in different shapes.
            ''' </summary>
            Function OnDataLoading(ByVal nNode As BaseNode) As System.Data.Common.DbDataReader

            Function OnDataSyncing(ByVal nNode As BaseNode) As System.Data.DataRow()

            ''' <summary>
            ''' Returns the event args object itself, so the caller can read whatever the
            ''' CheckStateGetting handlers set on it.
            ''' </summary>
            Function OnCheckStateGetting(ByVal nNode As BaseNode) As BaseTreeModelDataCheckStateCancelEventArgs

            ''' <summary>
            ''' Takes the requested CheckState and reports the outcome as a Boolean.
            ''' </summary>
            Function OnCheckStatePutting(ByVal nNode As BaseNode, ByVal iNewCheckValue As System.Windows.Forms.CheckState) As Boolean

            ''' <summary>
            ''' One overload takes prebuilt Aga TreeModelEventArgs; the other takes only the node
            ''' that changed.
            ''' </summary>
            Sub OnNodesChanged(ByVal args As Aga.Controls.Tree.TreeModelEventArgs)

            Sub OnNodesChanged(ByVal nNode As BaseNode)

            Sub OnStructureChanged(ByVal args As Aga.Controls.Tree.TreePathEventArgs)

            ''' <summary>
            ''' Insertion and removal both pass the parent, the child's index under it and the child
            ''' node.
            ''' </summary>
            Sub OnNodeInserted(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)

            Sub OnNodeRemoved(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)

#End Region

#Region " Properties "

            ''' <summary>
            ''' The handler list that the models built on one root share (a model made for a subtree takes
            ''' its parent's), and the switch that silences their events.
            ''' </summary>
            ReadOnly Property Events() As System.ComponentModel.EventHandlerList

            Property SuspendEvents() As Boolean

#End Region

#Region " Events "

            ''' <summary>
            ''' All four events share one generic handler delegate; the type argument picks the args
            ''' class for each event.
            ''' </summary>
            Event DataLoading As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs)

            Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)

            Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)

            Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)


#End Region

        End Interface

#Region " Delegates "

        ''' <summary>
        ''' The constraint limits TCancelEventArgs to BaseTreeModelDataCancelEventArgs and its
        ''' subclasses. One delegate type therefore serves every model event with a typed args
        ''' parameter, and the sender is always an Aga ITreeModel.
        ''' </summary>
        Public Delegate Sub BaseTreeModelCancelEventHandler(Of TCancelEventArgs As BaseTreeModelDataCancelEventArgs)(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As TCancelEventArgs)

        ''' <summary>
        ''' Same pattern for node controls: the sender is an InteractiveControl and the args are
        ''' constrained to TreePathCancelEventArgs.
        ''' </summary>
        Public Delegate Sub NodeControlCancelEventHandler(Of TCancelEventArgs As TreePathCancelEventArgs)(ByVal sender As Aga.Controls.Tree.NodeControls.InteractiveControl, ByVal e As TCancelEventArgs)

#End Region

    End Namespace

End Namespace

Namespace Files.Sharing

#Region " Enumerazioni "

    ''' <summary>
    ''' Flags with power-of-two values, so protocols combine with Or. For example, FtpDownload Or
    ''' FtpUpload gives 12. None = 0 is the empty set, so test membership with And rather than
    ''' equality.
    ''' </summary>
    <FlagsAttribute()>
    Public Enum enProtocol
        None = 0
        WebDownload = 1 'reserved for websites
        WebUpload = 2 'reserved for websites
        FtpDownload = 4
        FtpUpload = 8
    End Enum

    Public Enum enProfileType
        Generico = 0
        Cartelli = 1
        ImmaginiVRQAllegate = 2
        RisorseFTAllegate = 3
    End Enum

    Public Enum enLoginType
        None = 0 'Not logged in
        CredentialsEmbedded = 1 'Direct logged in (credentials are embedded)
        JallavikMacchineLogin = 2 'Formlogin - MacchineCore login form (for data connected files/web features)
        CredentialsRequired = 3 'Manual login (user must insert credentials in slave app)
    End Enum

#End Region

End Namespace

Namespace UI

#Region " Enumerazioni "

    ''' <summary>
    ''' Byte-backed and not contiguous: 0 and 1, then 98 and 99. A numeric range over the type would
    ''' therefore include undeclared values.
    ''' </summary>
    Public Enum enISOActionRequired As Byte
        ND = 0 'Not defined
        OK = 1
        SafetySuggested = 98
        SafetyRequired = 99
    End Enum

    Public Enum enTipVerbosity As Byte
        None = 0
        Normal = 1
        Details = 2
        PictureAndDetails = 3
    End Enum

    ''' <summary>
    ''' No explicit values, so Automatica is 0 and each later member is one higher, up to
    ''' AvverbioNumeraleMaiuscolo = 6. Inserting a member in the middle shifts every later value.
    ''' </summary>
    Public Enum enTipoNumerazione

        Automatica
        AlfabetoMinuscolo
        AlfabetoMaiuscolo
        RomanoMinuscolo
        RomanoMaiuscolo
        AvverbioNumeraleMinuscolo
        AvverbioNumeraleMaiuscolo

    End Enum 'Tipi di numerazione automatica

#End Region

End Namespace

Namespace Users


#Region " Delegates "

    ''' <summary>
    ''' Each UserMan delegate fixes the sender as UserMan. This one constrains its args to
    ''' ComponentModel.CancelEventArgs; the next ones constrain them to CancelEventArgs(Of T)
    ''' carrying a user, a command or an exception.
    ''' </summary>
    Public Delegate Sub UserManInitCompletedEventHandler(Of TEventArgs As ComponentModel.CancelEventArgs)(ByVal sender As UserMan, ByVal e As TEventArgs)
    Public Delegate Sub UserManUserLoadedEventHandler(Of TEventArgs As CancelEventArgs(Of Framework.Users.clUtente))(ByVal sender As UserMan, ByVal e As TEventArgs)

    Public Delegate Sub UserManExecutedCommandEventHandler(Of TEventArgs As CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand))(ByVal sender As UserMan, ByVal e As TEventArgs)
    Public Delegate Sub UserManExceptionThrownEventHandler(Of TEventArgs As CancelEventArgs(Of Exception))(ByVal sender As UserMan, ByVal e As TEventArgs)

    ''' <summary>
    ''' Uses EventArgs(Of Form) rather than a cancel type, so handlers receive the login form with
    ''' no Cancel flag.
    ''' </summary>
    Public Delegate Sub UserManShowingLoginFormEventHandler(Of TEventArgs As EventArgs(Of Form))(ByVal sender As UserMan, ByVal e As TEventArgs)

#End Region

End Namespace

Namespace WinManager.Interfaces


    Public Interface IWinManagerToolWindowEditingControl

#Region " Properties "

        Property ReferenceForm() As Form

        ReadOnly Property IsControlRefreshed() As Boolean

#End Region

#Region " Methods "

        ''' <summary>
        ''' Enabling and refreshing each return a Boolean from the control.
        ''' </summary>
        Function OnEnableControl(ByVal boEnabled As Boolean) As Boolean

        Function OnRefreshControl() As Boolean

#End Region

    End Interface

End Namespace
