Imports System.Windows.Forms
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Interfaces

Namespace WinManager.Events
Public Class OpenToolFormEventArgs
    Inherits OpenFormEventArgs

#Region " Properties "

    Private frmMasterContent As DockContent
    ''' <summary>
    ''' The Current Crate consuming the Form
    ''' </summary>
    Public Overridable Property MasterContent As DockContent
        Get
            Return frmMasterContent
        End Get
        Protected Set(value As DockContent)
            frmMasterContent = value
        End Set
    End Property

    Private sMasterContentName As String
    Public Overridable Property MasterContentName As String
        Get
            ' An empty or missing stored name falls back to the master content's Name, and gives
            ' Nothing when there is no master content either.
            Return If(
                String.IsNullOrEmpty(sMasterContentName),
                CType(
                    If(MasterContent Is Nothing, Nothing, MasterContent.Name), String),
                sMasterContentName)
        End Get
        Protected Set(value As String)
            sMasterContentName = value
        End Set
    End Property

    ''' <summary>
    ''' The WinManagerToolWindow being opened
    ''' </summary>
    Public Overridable Property ToolWindow As IWinManagerToolWindow = Nothing

    Public Overridable Property OptionalDockState As DockState = DockState.Float

    Public Overridable Property OptionalAlignmentProportion As Double

    Public Overridable Property OptionalAlignment As DockAlignment

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New(iMyConsumer As IFactoryConsumer)
        ' Passing an empty name makes MasterContentName fall back to the consumer form's Name.
        Me.New(iMyConsumer, String.Empty)
    End Sub

    ''' <summary>
    ''' Constructor that accepts a DataObjects Table as defined in the DatabaseSchema
    ''' </summary>
    ''' <param name="iMyConsumer"></param>
    Public Sub New(iMyConsumer As IFactoryConsumer,
                   sMasterContentNEW As String)

        ' iMyConsumer must not be Nothing, because its DataMemberTable is read before anything
        ' else.
        MyBase.New(iMyConsumer.DataMemberTable)

        sMasterContentName = sMasterContentNEW

        ' Only a consumer that is a DockContent becomes the master content; any other consumer
        ' leaves it Nothing.
        If TypeOf iMyConsumer Is DockContent Then
            'Set the Crate
            frmMasterContent = CType(iMyConsumer, DockContent)
        Else
            'Set the Crate to nothing
            frmMasterContent = Nothing
        End If

        ' Defaults are a proportion of 0 and Left alignment.
        OptionalAlignmentProportion = 0
        OptionalAlignment = DockAlignment.Left

    End Sub

#End Region

End Class
End Namespace
